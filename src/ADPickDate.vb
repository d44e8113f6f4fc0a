''' <summary>
''' A date picker dialog that exchanges its value through sPickDate. On load it copies sPickDate
''' into dateselected and into dateinit, then tries to point the calendar's today marker at that
''' date. Picking a day in the calendar writes it into dateselected. Closing the form by any route
''' writes dateselected back to sPickDate. Cancel first restores dateinit's text so the caller gets
''' the starting value back, while OK, or Enter in the calendar, keeps the new choice. Enter in text
''' boxes, combo boxes, check boxes, radio buttons and date-time pickers moves focus onward like
''' Tab.
''' </summary>
Public Class ADPickDate
    Dim mQuery As String
    Dim misError As Integer
    Dim mErrMessage As String

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' WParam holds the virtual-key code without modifier bits, so Shift+Enter or Ctrl+Enter
        ' also falls into the Enter case.
        Dim KeyPressed As Keys = msg.WParam.ToInt32()

        Select Case KeyPressed

            Case Keys.Enter

                ' Both sides are upper-cased, so a CheckBox (type name "CheckBox") matches
                ' "CHECKBOX"; subclasses with other type names do not match and fall through to
                ' the base handling.
                Dim actctlname As String = Me.ActiveControl.GetType().Name.Trim().ToUpper()
                Select Case actctlname

                    Case "TextBox".ToUpper()
                        ' Returning True marks Enter as handled, so the form does no further
                        ' processing of it, and the queued Tab moves focus to the next control.
                        SendKeys.Send("{tab}")
                        Return True

                    Case "ComboBox".ToUpper()
                        SendKeys.Send("{tab}")
                        Return True

                    Case "Checkbox".ToUpper()
                        SendKeys.Send("{tab}")
                        Return True

                    Case "RadioButton".ToUpper()
                        SendKeys.Send("{tab}")
                        Return True

                    Case "DateTimePicker".ToUpper()
                        SendKeys.Send("{tab}")
                        Return True

                End Select
                ' Other controls, such as the calendar or the buttons, get Enter through normal
                ' processing, which is how MonthCalendar1_KeyDown can close the form.
                Return MyBase.ProcessCmdKey(msg, keyData)

            Case Else
                Return MyBase.ProcessCmdKey(msg, keyData)

        End Select

    End Function

    Private Sub ADPickDate_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Runs on every close path, so Cancel returns the original date only because it reset
        ' dateselected before closing.
        sPickDate = dateselected.Text
    End Sub

    Private Sub ADPickDate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        dateselected.Text = sPickDate
        ' dateinit keeps the starting value for BtnCancel_Click to restore.
        dateinit.Text = sPickDate
        Try
            ' If the text is not a valid date, CDate throws, the error is ignored, and the
            ' calendar keeps its default today date; the selection itself is not moved.
            MonthCalendar1.TodayDate = CDate(dateselected.Text)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub MonthCalendar1_DateChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar1.DateChanged
        ' e.Start is a Date turned into text in the current culture's format; for a multi-day
        ' range only the first day is kept.
        dateselected.Text = e.Start
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Me.Close()
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        dateselected.Text = dateinit.Text
        Me.Close()
    End Sub

    Private Sub MonthCalendar1_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar1.DateSelected

    End Sub

    Private Sub MonthCalendar1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MonthCalendar1.KeyDown
        If e.KeyCode = Keys.Enter Then Me.Close()
    End Sub

    Private Sub MonthCalendar1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MonthCalendar1.KeyPress

    End Sub

    Private Sub MonthCalendar1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MonthCalendar1.MouseEnter

    End Sub

End Class

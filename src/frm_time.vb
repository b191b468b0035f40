Partial Public Class frm_time

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' The form opens in all-rows mode, so the time boxes stay disabled until the range option is
    ''' picked.
    ''' </summary>
    Private Sub frm_time_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        rb_allrow.Checked = True
        txt_from.Enabled = False
        Txt_to.Enabled = False
    End Sub

    Private Sub bt_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Cancel.Click
        Me.Close()
    End Sub

    Private Sub RB_Range_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_Range.CheckedChanged
        txt_from.Enabled = True
        Txt_to.Enabled = True
    End Sub

    Private Sub rb_allrow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_allrow.CheckedChanged
        txt_from.Enabled = False
        Txt_to.Enabled = False
    End Sub


    Private Sub bt_Convert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Convert.Click

        If rb_allrow.Checked Then
            OpenTagFile(GSheetName, GPathName & GFileName & ".dbf", 2)
            Me.Close()
        Else
            Dim StartTime, EndTime As String
            ' A blank box equals Nothing, so an empty From starts at 00:00 and an empty To ends at
            ' 23:59. Other text that is no time keeps the window open to be put right.
            If Not (txt_from.Text = Nothing Or IsDate(txt_from.Text)) Or Not (Txt_to.Text = Nothing Or IsDate(Txt_to.Text)) Then
                MsgBox("Please enter the times as HH:mm, such as 10:15.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            If txt_from.Text = Nothing Then

                StartTime = "00:00"
            Else
                StartTime = Format(CDate(txt_from.Text), "HH:mm")
            End If
            If Txt_to.Text = Nothing Then
                EndTime = "23:59"
            Else

                ' The text must parse as a time. Seconds are dropped, so a row at 10:15:30 lies
                ' past an end of 10:15.
                EndTime = Format(CDate(Txt_to.Text), "HH:mm")
            End If
            OpenTagFile(GSheetName, GPathName & GFileName & ".dbf", StartTime, EndTime)
            Me.Close()
        End If


    End Sub
End Class

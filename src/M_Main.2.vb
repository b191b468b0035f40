Module M_Main
    Public Structure TagDetail
        Dim TagName As String
        Dim TagValue As Integer
    End Structure

    Public AppDir As String
    Public TagIndex As Integer
    Public GTag() As TagDetail
    Public OutTag() As TagDetail
    ''' <summary>
    ''' Paths are built by plain concatenation, so GPathName must end with a separator.
    ''' </summary>
    Public GFileName, GSheetName, GPathName As String


    <System.STAThread()> _
    Public Sub main()
        AppDir = System.Windows.Forms.Application.StartupPath
        System.Windows.Forms.Application.Run(New Frm_main())

    End Sub
End Module

Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb                'Required to use ADO methods & objects
Imports Excel = Microsoft.Office.Interop.Excel
Module M_Main
    Public TagCnt As Integer                            'Tag Counter
    Public TagIndex As Integer                          'Tag Index
    Public TimeMin As Integer                           'Time Range Min.
    Public TimeMax As Integer                           'Time Range Max.
    Public TimeStep As Integer                          'Time Loop Step
    Public Source As OleDbConnection
    Public State As Boolean                             'Connection State (T/F)
    Public AppDir As String
    Public DbName As String
    Public GccDsn As String
    Public GFileName As String

    Public Structure TagDetail
        Dim TagName As String
        Dim TagValue As Integer
    End Structure

    ''' <summary>
    ''' Index 0 is unused, so LV_OrgTag item k holds element k + 1.
    ''' </summary>
    Public GTag() As TagDetail
    ''' <summary>
    ''' Same layout for LV_NewTag, growing by one element per added tag.
    ''' </summary>
    Public OutTag() As TagDetail
    Public GReadCnt As Integer                          'Global Read Counter
    ''' <summary>
    ''' Set to the folder of the chosen file, with its trailing directory separator.
    ''' Paths are built by plain concatenation, so GPathName must end with a separator.
    ''' </summary>
    Public GPathName As String                          '"C:\dat12\"
    Public GSheetName As String


    <System.STAThread()> _
    Public Sub main()
        AppDir = System.Windows.Forms.Application.StartupPath
        System.Windows.Forms.Application.Run(New Frm_main())

    End Sub
End Module

' Lets the user pick a tag-name file, load its tags and choose which ones to pass on before
' opening the next form. The browse button fills the text box, and OK splits that path into the
' global folder, file and sheet names and fills GTag. The Add and Del buttons move one tag at a
' time between the two list views. GTag mirrors the left list and OutTag the right, and both
' arrays are used from index 1. Controls unlock in order (browse, OK, lists, Convert), so the
' globals are set before the tag arrays are used.
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Public Class Frm_main
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub


#End Region

#Region " Event Handler Procedure"
    Private Sub Frm_main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Nothing can be moved or converted until a file is loaded through OK.
        LV_OrgTag.Enabled = False
        LV_NewTag.Enabled = False
        But_OK.Enabled = False
        But_Convert.Enabled = False
    End Sub

    Private Sub But_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But_Exit.Click
        Application.Exit()
    End Sub

    Private Sub But_FileName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But_FileName.Click
        With OFD_TagName
            .InitialDirectory = AppDir
            .Filter = "Tagname File (*(Tagname).dbf)|*(Tagname).dbf"
            .Title = "Open TagName File"
            .RestoreDirectory = True
            .ShowDialog()
        End With
        txt_TagNameFile.Text = OFD_TagName.FileName
        ' OK is enabled only once a file name has been chosen.
        If OFD_TagName.FileName <> Nothing Then      'Get File Name
            But_OK.Enabled = True
        End If
    End Sub

    Private Sub But_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But_OK.Click
        Dim Path_Str, File_Tmp As String
        Dim Index, Tag_Index As Integer
        Dim Tmp(2) As String

        GTag = Nothing                              'Clear Global Tagname
        If txt_TagNameFile.Text = Nothing Then
            But_OK.Enabled = False
        Else
            ' Needs at least one "(" in the path, which the filter's "(Tagname)" suffix gives, so
            ' that Tmp(1) exists. Tmp(0) is everything before the first "(".
            Tmp = txt_TagNameFile.Text.Split("("c)
            ' 1-based position of the last separator. For "C:\dat12\Plant(Tagname).dbf", Tmp(0) is
            ' "C:\dat12\Plant" and Index is 9.
            Index = InStrRev(Tmp(0), IO.Path.DirectorySeparatorChar, , CompareMethod.Binary)
            ' Gives "Plant", the part after the separator.
            Tmp(1) = VB.Mid(Tmp(0), (Index + 1))         '\File
            ' Gives "C:\dat12\", keeping the trailing separator that GPathName must have.
            Path_Str = VB.Mid(Tmp(0), 1, Index)           'C:\dat12\
            GFileName = Tmp(1) & "(Wide)"                 '\File(Wide)
            Tmp(1) = Tmp(1) & "(Tagname)"                 '\File(Tagname)
            'Cut text only 31 characters
            If Tmp(1).Length >= 31 Then
                ' Remove keeps only the first 31 characters.
                File_Tmp = Tmp(1).Remove(31, (Tmp(1).Length - 31))
            Else
                File_Tmp = Tmp(1)
            End If
            If GFileName.Length >= 31 Then
                GSheetName = GFileName.Remove(31, (GFileName.Length - 31))
            Else
                GSheetName = GFileName
            End If
            GPathName = Path_Str                              'C:\dat12\"

            LV_OrgTag.Clear()
            LV_NewTag.Clear()
            ' The loop below reads GTag(1) through GTag(TagIndex), so slot 0 of the array is not
            ' shown.
            GTag = OpenTagFile(File_Tmp, txt_TagNameFile.Text, 1)      'add data to Global Tagname
            LV_OrgTag.Enabled = True
            LV_NewTag.Enabled = True
            For Tag_Index = 1 To TagIndex
                LV_OrgTag.Items.Add(GTag(Tag_Index).TagName)
            Next Tag_Index
        End If
    End Sub
    Private Sub But_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But_Add.Click
        Dim Nsel, Index As Integer
        Dim CntNew, CntOld As Integer
        Dim Buff() As TagDetail

        CntOld = LV_OrgTag.Items.Count               'Old Item
        CntNew = LV_NewTag.Items.Count                'New Item
        If CntOld <> 0 Then
            ' Buff refers to the same array as GTag, so the shifts below change GTag directly.
            Buff = GTag

            If LV_OrgTag.FocusedItem Is Nothing Then

                ' With no focused row, the first tag is moved.
                Nsel = 0
            Else
                Nsel = LV_OrgTag.FocusedItem.Index
            End If
            ' A row at list index n is array slot n+1.
            LV_NewTag.Items.Add(Buff(Nsel + 1).TagName)
            ' Grows OutTag by one and appends the tag at slot CntNew+1. GTag keeps its length,
            ' leaving a cleared slot at the end.
            ReDim Preserve OutTag(CntNew + 1)
            OutTag(CntNew + 1).TagName = Buff(Nsel + 1).TagName
            OutTag(CntNew + 1).TagValue = Buff(Nsel + 1).TagValue

            'Update Global array(GTag) to new array
            If Nsel <> (CntOld - 1) Then
                'No selected at last item of listview
                For Index = (Nsel + 2) To CntOld
                    ' Closes the gap. For example, with CntOld=3 and row 1 moved, Buff(3) is
                    ' copied into Buff(2).
                    Buff(Index - 1).TagName = Buff(Index).TagName
                    Buff(Index - 1).TagValue = Buff(Index).TagValue
                Next Index
                ' Blanks the now-duplicate last slot (slot 3 in the example).
                Buff(CntOld).TagName = Nothing
                Buff(CntOld).TagValue = Nothing
                GTag = Buff
            Else
                'Selected at last of item in listview
                Buff(CntOld).TagName = Nothing
                Buff(CntOld).TagValue = Nothing
                GTag = Buff
            End If
            ' With CntOld=3, the loop runs 0 To 1 and relists Buff(1) and Buff(2).
            CntOld = (CntOld - 2)


            LV_OrgTag.Items.Clear()
            For Index = 0 To CntOld
                LV_OrgTag.Items.Add(Buff(Index + 1).TagName)
            Next Index
        End If
        ' Convert is allowed only while at least one tag is chosen.
        If LV_NewTag.Items.Count <> 0 Then
            But_Convert.Enabled = True
        Else
            But_Convert.Enabled = False
        End If
    End Sub

    Private Sub But_Del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But_Del.Click
        Dim Nsel, Index As Integer
        Dim CntNew, CntOld As Integer
        Dim Buff() As TagDetail

        CntOld = LV_OrgTag.Items.Count               'Old Item
        CntNew = LV_NewTag.Items.Count                'New Item
        If CntNew <> 0 Then
            ' Buff refers to the same array as OutTag.
            Buff = OutTag
            If LV_NewTag.FocusedItem Is Nothing Then

                Nsel = 0
            Else
                Nsel = LV_NewTag.FocusedItem.Index
            End If
            LV_OrgTag.Items.Add(Buff(Nsel + 1).TagName)
            ' Writes the returned tag into the cleared slot that Add left at the end of GTag.
            GTag(CntOld + 1).TagName = Buff(Nsel + 1).TagName
            GTag(CntOld + 1).TagValue = Buff(Nsel + 1).TagValue

            'Update Global array(OutTag) to new array
            If Nsel <> (CntNew - 1) Then
                'No selected at last item of listview
                For Index = (Nsel + 2) To CntNew
                    ' Shifts later chosen tags down one slot, the same way as in But_Add_Click.
                    Buff(Index - 1).TagName = Buff(Index).TagName
                    Buff(Index - 1).TagValue = Buff(Index).TagValue
                Next Index
                Buff(CntNew).TagName = Nothing
                Buff(CntNew).TagValue = Nothing
                OutTag = Buff
            Else
                'Selected at last of item in listview
                Buff(CntNew).TagName = Nothing
                Buff(CntNew).TagValue = Nothing
                OutTag = Buff
            End If
            ' Drops the last slot. Removing the only chosen tag leaves OutTag(0), and the relist
            ' loop below runs 0 To -1, so nothing is added.
            ReDim Preserve OutTag(CntNew - 1)
            CntNew = (CntNew - 2)


            LV_NewTag.Items.Clear()
            For Index = 0 To CntNew
                LV_NewTag.Items.Add(Buff(Index + 1).TagName)
            Next Index
        End If
        If LV_NewTag.Items.Count <> 0 Then
            But_Convert.Enabled = True
        Else
            But_Convert.Enabled = False
        End If
    End Sub

    Private Sub But_Convert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But_Convert.Click
        Dim frm As New frm_time
        ' Opened without waiting, so this form stays usable while frm_time is shown.
        frm.Show()
    End Sub
#End Region
End Class

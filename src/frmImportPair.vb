' Lets the user pick folder pairs from a saved pair file and hands the chosen ones back to the
' caller. On Load the file is read, split into separate XML documents, and each document is
' deserialized into a FolderPair and listed. Pairs whose names are already in FolderPairs show
' gray and are deselected whenever the selection changes. Import copies the selected pairs' tags
' into the list exposed by ImportedPairs and closes with OK. To read a different file, FilePath
' must be set before the form loads.
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Text.RegularExpressions
Imports Microsoft.VisualBasic.FileIO

Public Class frmImportPair
    Private XPairs As New Generic.List(Of FolderPair)
    ''' <summary>
    ''' File read by the Load handler; FilePath replaces it, which only has an effect if done before
    ''' Load runs.
    ''' </summary>
    Private XmlDataPath As String = "C:\Documents and Settings\zenderix\Local Settings\Application Data\DirMirror\FP.xml"
    ''' <summary>
    ''' Filled only by cmdImport_Click, so it stays empty after a cancel.
    ''' </summary>
    Private NewPairs As New Generic.List(Of FolderPair)
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub cmdImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImport.Click
        ' An import with nothing selected ends as Cancel, not as OK with an empty list.
        If lvPairs.SelectedIndices.Count < 1 Then
            DialogResult = Windows.Forms.DialogResult.Cancel
        Else
            For Each LVi As ListViewItem In lvPairs.SelectedItems
                NewPairs.Add(LVi.Tag)
            Next
            DialogResult = Windows.Forms.DialogResult.OK
        End If
        Me.Close()
    End Sub

    Private Sub frmImportPair_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Any close other than a successful import, such as the title bar button, reports Cancel.
        If DialogResult <> Windows.Forms.DialogResult.OK Then DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmImportPair_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim finfo As New FileInfo(XmlDataPath)
        laFileInfo.Text = XmlDataPath & " -- Created:" & finfo.CreationTime.ToString("g")
        Dim XSRDR As StreamReader = New StreamReader(XmlDataPath)
        Dim FileText As String = XSRDR.ReadToEnd
        ' Line breaks are removed because the pattern's dot does not match them. The lazy match
        ' then ends at the first closing FolderPair tag, so a file holding two pairs saved back to
        ' back yields two matches.
        FileText = Replace(FileText, vbCrLf, "")
        XSRDR.Close()
        Dim PairSplitter As New Regex("(<\?xml version=""1.0"" encoding=""utf-8""\?><FolderPair.+?</FolderPair>)", RegexOptions.Compiled)

        Dim FPair As Match = PairSplitter.Match(FileText)
        While FPair.Success
            Dim STR As StringReader = New StringReader(FPair.Value)
            XPairs.Add(GetFP(STR))
            FPair = FPair.NextMatch
        End While
        For Each FP As FolderPair In XPairs
            Dim LVi As New ListViewItem(FP.Name)
            LVi.SubItems.Add(FP.Source)
            LVi.SubItems.Add(FP.Target)
            LVi.Tag = FP
            If FolderPairs.Contains(FP.Name) Then
                LVi.ForeColor = Color.Gray
            Else
                LVi.ForeColor = Color.RoyalBlue
            End If
            lvPairs.Items.Add(LVi)
        Next
        ' A width of -2 has the ListView autosize each column.
        lvPairs.Columns(0).Width = -2
        lvPairs.Columns(1).Width = -2
        lvPairs.Columns(2).Width = -2
    End Sub
    Private Function GetFP(ByVal XR As StringReader) As FolderPair
        ' This function will deserialize the xmldata read from the FP file and instantiate
        ' a new FolderPair.
        Dim XS As XmlSerializer = New XmlSerializer(GetType(FolderPair))
        Dim FPT As FolderPair = CType(XS.Deserialize(XR), FolderPair)
        'any settings from FP file will override the default property settings for the FolderPair.
        Return FPT
    End Function
        Private Sub lvPairs_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvPairs.SelectedIndexChanged
        If lvPairs.SelectedIndices.Count < 1 Then Exit Sub
        For Each LVi As ListViewItem In lvPairs.Items
            ' Gray marks pairs already present, so they can never stay selected for import.
            If LVi.ForeColor = Color.Gray Then
                LVi.Selected = False
            End If
        Next
    End Sub

    Friend Property FilePath() As String
        Get
            Return XmlDataPath
        End Get
        Set(ByVal value As String)
            XmlDataPath = value
        End Set
    End Property

    Friend ReadOnly Property ImportedPairs()
        Get
            Return NewPairs
        End Get
    End Property
End Class

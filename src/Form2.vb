Imports System.IO

Public Class Form2
    Private root As String = Application.StartupPath & "\LOG"
    Private FileFilter As String = "*.ini"
    ''' <summary>
    ''' These fields are scratch state for the selection handler: D is the loop index, n_nums to
    ''' n_nums5 hold the parts of the current row, and Oplata is the running total, reset on each
    ''' selection.
    ''' </summary>
    Dim D As Integer, n_nums As String, n_nums2 As String, n_nums3 As String, n_nums4 As String, n_nums5 As String, Oplata As Decimal

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With ListView1
            .View = View.Details
            .CheckBoxes = False
            .GridLines = True
            .Columns.Add("№ п/п", 55, HorizontalAlignment.Center)
            .Columns.Add("Начало мойки", 100, HorizontalAlignment.Center)
            .Columns.Add("Конец мойки", 100, HorizontalAlignment.Center)
            .Columns.Add("Время мойки", 100, HorizontalAlignment.Center)
            .Columns.Add("Оплаченное время", 130, HorizontalAlignment.Center)
            .Columns.Add("Сумма", 100, HorizontalAlignment.Center)
            .FullRowSelect = True

        End With


        ' Get the root files Tree.
        Dim Dirs() As String = System.IO.Directory.GetDirectories(root)
        For Each Dir As String In Dirs
            ' Each top-level folder becomes a root node, and Build_Tree fills in its subfolders
            ' and files recursively.
            Dim New_Layout As TreeNode = Me.tvTree.Nodes.Add(IO.Path.GetFileName(Dir))
            Dim Directorys As DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(Dir)

            Build_Tree(Directorys, New_Layout)

        Next Dir

        Dim Files() As String = System.IO.Directory.GetFiles(root, FileFilter)
        For Each File As String In Files
            ' Node text is the bare file name with no extension, so a node's FullPath can later be
            ' turned back into a file path.
            tvTree.Nodes.Add(IO.Path.GetFileNameWithoutExtension(File.Replace(root & "\", "")))
        Next File

    End Sub
    ''↓ Using recursive Functions to crate the Tree
    Private Sub Build_Tree(ByVal Directorys As DirectoryInfo, ByVal Current_Layout As TreeNode)

        ' Subfolders are added before files, so in each folder node the folders are listed above
        ' the files.
        For Each Dir As DirectoryInfo In Directorys.GetDirectories()
            Dim New_Layout As TreeNode = Current_Layout.Nodes.Add(Dir.Name)

            Build_Tree(Dir, New_Layout)
        Next Dir

        Dim Files() As String = System.IO.Directory.GetFiles(Directorys.FullName, FileFilter)
        For Each File As String In Files
            Current_Layout.Nodes.Add(IO.Path.GetFileNameWithoutExtension(File))
        Next File

    End Sub
    ''↑ End

    Private Sub tvTree_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvTree.AfterSelect

        ' FileFilter.Remove(0, 1) turns "*.ini" into ".ini". For file B.ini in folder A, the node
        ' path "A\B" becomes root\A\B.ini. Folder nodes give a path that is only read if such a
        ' file exists.
        Dim FullPath As String = root & "\" & tvTree.SelectedNode.FullPath & FileFilter.Remove(0, 1)
        ListBox1.Items.Clear()
        ListBox2.Items.Clear()
        ListBox3.Items.Clear()
        ListView1.Items.Clear()
        Label6.Text = "0"
        Oplata = 0

        If File.Exists(FullPath) Then
            ' The file is read in the system's default ANSI encoding.
            ListBox1.Items.AddRange(File.ReadAllLines(FullPath, System.Text.Encoding.Default))
        End If
        
        ' Each line is selected in turn so that .Text returns it. A line "[X]" adds X to ListBox2,
        ' and any other line goes to ListBox3.
        For D = 0 To ListBox1.Items.Count - 1
            Me.ListBox1.SelectedIndex = D

            If Mid(Me.ListBox1.Text, 1, 1) = "[" Then
                n_nums = Split(Me.ListBox1.Text, "[")(1)
                n_nums = Split(n_nums, "]")(0)
                ListBox2.Items.Add(n_nums) : End If
            If Not Mid(Me.ListBox1.Text, 1, 1) = "[" Then

                ListBox3.Items.Add(Me.ListBox1.Text)
            End If
        Next

        ' Header D is paired with value line D. Each value line needs at least four "="-separated
        ' fields; for "a=b=c=d", a through d fill the columns after the section name.
        For D = 0 To ListBox2.Items.Count - 1
            Me.ListBox2.SelectedIndex = D
            Me.ListBox3.SelectedIndex = D
            n_nums = Me.ListBox2.Text
            n_nums2 = Split(Me.ListBox3.Text, "=")(0)
            n_nums3 = Split(Me.ListBox3.Text, "=")(1)
            n_nums4 = Split(Me.ListBox3.Text, "=")(2)
            n_nums5 = Split(Me.ListBox3.Text, "=")(3)
            Dim item1 As ListViewItem
            item1 = ListView1.Items.Add(D + 1)
            item1.SubItems.Add(n_nums)
            item1.SubItems.Add(n_nums2)
            item1.SubItems.Add(n_nums3)
            item1.SubItems.Add(n_nums4)
            item1.SubItems.Add(n_nums5)
            ' The last field is converted implicitly from text to Decimal using the current
            ' culture, so it must be numeric.
            Oplata += n_nums5
        Next
        Label6.Text = "Итого: " & Oplata
    End Sub
End Class

' Test dialog that shows the building tree in its own tree view, then opens modally. The tree is
' either rebuilt by a shared routine or copied from the main form's first root node. Selecting a
' node compares its stored tag string with the string that clsTreeNodeTagData rebuilds from that
' node, and shows both and whether they match.
Option Strict Off
Option Explicit On
Partial Friend Class frmTesting2

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region "Testing"
    Public Sub DisplayTreeViewNewRebuild()
        Me.lblLabel1.Text = ""
        Me.tvwTreeView1.ImageList = g_MainForm.imglstTreeview
        Call basTreeView.TreeView_RebuildTreeView(Me.tvwTreeView1, Not g_bAdjacenciesCalculated)
        Me.ShowDialog()
    End Sub
    Public Sub DisplayTreeViewOriginal()
        Dim tvb As System.Windows.Forms.TreeNode = Nothing
        Dim tvbclone As System.Windows.Forms.TreeNode = Nothing
        Me.lblLabel1.Text = ""
        Me.tvwTreeView1.ImageList = g_MainForm.imglstTreeview
        Me.tvwTreeView1.SuspendLayout()
        Me.tvwTreeView1.Nodes.Clear()
        ' Only the first root node is copied; any other roots are left out.
        If g_MainForm.tvBuilding.Nodes.Count > 0 Then
            tvb = g_MainForm.tvBuilding.Nodes.Item(0)
            ' A TreeNode can belong to only one tree, so adding the main form's node itself would
            ' fail; the deep clone is added instead.
            tvbclone = tvb.Clone
            Me.tvwTreeView1.Nodes.Add(tvbclone)
        End If
        Me.tvwTreeView1.ResumeLayout()
        Me.ShowDialog()
    End Sub
#End Region
#Region "Treeviews"

    Private Sub tvwTreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvwTreeView1.AfterSelect
        Dim strOriginal As String
        Dim strRonstructed As String
        Dim bEqual As Boolean
        Dim td As clsTreeNodeTagData
        If e.Node.Tag Is Nothing = False Then
            strOriginal = e.Node.Tag
            td = New clsTreeNodeTagData(e.Node)
            strRonstructed = td.ToString
            ' Ordinal, case-sensitive comparison, so any difference in spacing or case shows as
            ' False.
            bEqual = String.Equals(strOriginal, strRonstructed)
            Me.lblLabel1.Text = "ORIGINAL: " & vbCrLf & strOriginal & vbCrLf & "RECONSTRUCTED: " & vbCrLf & strRonstructed & vbCrLf & "EQUAL: ==== " & bEqual.ToString & vbCrLf & " ===="
        Else
            ' Untagged nodes clear the label so an earlier result does not stay on screen.
            Me.lblLabel1.Text = ""
        End If
    End Sub
#End Region

End Class

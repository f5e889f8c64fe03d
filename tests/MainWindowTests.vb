Public Class MainWindowTests
    Private Shared Function NodeTexts(nodes As TreeNodeCollection) As List(Of String)
        Dim texts As New List(Of String)
        For Each node As TreeNode In nodes
            texts.Add(node.Text)
            texts.AddRange(NodeTexts(node.Nodes).Select(Function(t) "  " & t))
        Next
        Return texts
    End Function

    <Fact>
    Public Sub StartBuildsTheMenuTreeFromTheMenuRecords()
        Dim frm As frmMain = TestApp.Start()
        Dim tree As String() = TestApp.Run(Function() NodeTexts(frm.treeAP.Nodes).ToArray)
        Console.WriteLine(String.Join(vbLf, tree))
        Console.WriteLine(TestApp.Run(Function() frm.Text))
        Assert.Contains("Position Requisitions", tree)
    End Sub
End Class

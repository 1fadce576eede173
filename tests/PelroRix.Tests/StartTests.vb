''' <summary>
''' These tests check the program's startup state and its licence prompt. The first test starts in
''' demo mode and expects one tab named "new", the four subs in a fixed order, and 136 leaf nodes,
''' counted recursively, in the functions tree. The second registers its answers to the licence
''' dialog and the message box before StartMain, because both appear during startup. It then checks
''' that the refused key is still stored but fails the check, and clears the stored key afterwards
''' so later starts are not affected.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub StartOpensOneNewTabWithItsSubsAndTheFunctionsTree()
        Dim m = StartMain()
        Try
            Assert.False(PelroRix.lic.isFull)
            Assert.Equal("new", Manager(m).ActiveTabbedDocument.Text)
            Assert.Equal({"Main", "onTimer", "onKey", "GLOBAL"}, m.SubList.Items.Cast(Of String).ToArray)
            Dim entries As Integer = 0
            Dim count As Action(Of TreeNodeCollection) = Sub(nodes)
                                                             For Each n As TreeNode In nodes
                                                                 If n.Nodes.Count = 0 Then entries += 1 Else count(n.Nodes)
                                                             Next
                                                         End Sub
            count(m.TV1.Nodes)
            Assert.Equal(136, entries)
        Finally
            Quit(m)
        End Try
    End Sub

    <Fact>
    Public Sub LicenceKeyIsRefusedAndTheProgramGoesOnInDemoMode()
        Respond(Of PelroRix.frmLic)(Sub(l)
                                        l.txtKey.Text = "ABCD-1234"
                                        l.btnActivate.PerformClick()
                                    End Sub)
        CloseMessageBox()
        Dim m = StartMain()
        Try
            Assert.Equal({"The licence key was refused."}, Messages.ToArray)
            Assert.Equal("ABCD-1234", PelroRix.lic.GetS("licence", ""))
            Assert.False(PelroRix.lic.CheckLicence())
        Finally
            PelroRix.lic.SaveS("licence", "")
            Quit(m)
        End Try
    End Sub
End Class

Imports RSToolKit.ReportService

''' <summary>
''' frmProperties' property update, snapshots and policy removal, and frmPolicies' role check, on a report of the
''' stand-in server.
''' </summary>
<Collection("Servers")>
Public Class FormsTests
    Inherits Fixtures

    ''' <summary>
    ''' Every test here works on server A and creates its own report under a fresh folder, so tests
    ''' do not see each other's catalog items.
    ''' </summary>
    Private ReadOnly A As ReportServer = Servers.A

    ''' <summary>
    ''' Builds the properties form, registers it with Track, and sets CatalogItem and ReportServer
    ''' before Show, because showing the form raises its Load event, which needs both.
    ''' </summary>
    Private Function Properties(ByVal path As String) As frmProperties
        Dim f As frmProperties = Track(New frmProperties)
        f.CatalogItem = Servers.Item(A, path)
        f.ReportServer = A
        f.Show()
        Return f
    End Function

    ''' <summary>
    ''' Reads the item's policies straight from the web service rather than from the form, one
    ''' "user:role+role" string per policy in the order GetPolicies returns them; for example, alice
    ''' with Browser and Publisher gives "alice:Browser+Publisher".
    ''' </summary>
    Private Function Users(ByVal path As String) As String()
        Return A.ws.GetPolicies(path, False).Select(Function(p) p.GroupUserName & ":" & String.Join("+", p.Roles.Select(Function(r) r.Name))).ToArray()
    End Function

    <Fact>
    Public Sub Update_sends_no_placeholder_description_and_keeps_dialog_open_on_failure()
        Dim path As String = Servers.Report(A, Servers.Folder(A), "Pu1")
        Dim f As frmProperties = Properties(path)
        ' The description box shows the placeholder "n/a" for a report without a description, and
        ' OK must not write that placeholder back, so the server's Description stays Nothing while
        ' the dialog result becomes OK.
        Assert.Equal("n/a", Member(f, "txtBeschreibung").Text)
        Click(f, "btnOK_Click")
        Assert.Equal(DialogResult.OK, f.DialogResult)
        Assert.Null(Servers.Item(A, path).Description)

        ' Resetting to None means the later assertion shows that the failing click left the result
        ' unchanged, not a leftover OK from the first click.
        f.DialogResult = DialogResult.None
        ' With the item deleted, the second update fails on the server; the test answers OK to two
        ' message boxes and then expects the form to stay open.
        A.ws.DeleteItem(path)
        Using d As New Dialogs
            d.Msg(DialogResult.OK).Msg(DialogResult.OK)
            Click(f, "btnOK_Click")
            d.Verify()
        End Using
        Assert.Equal(DialogResult.None, f.DialogResult)
    End Sub

    <Fact>
    Public Sub Snapshots_are_created_exported_and_deleted()
        ' The definition carries a known text so that the exported CSV can be checked for it.
        Dim path As String = Servers.Report(A, Servers.Folder(A), "Snap1", Rdl("Snapshot text"))
        Dim f As frmProperties = Properties(path)
        Dim list As ListView = Member(f, "lvSnapshots")
        ' An empty list shows one placeholder row rather than no rows.
        Assert.Equal({"No items available"}, Names(list))
        ' Button4 creates a snapshot; the one history entry on the server must match the
        ' ReportHistorySnapshot kept in the first row's Tag.
        Click(f, "Button4_Click")
        Dim id As String = A.ws.ListReportHistory(path).Single().HistoryID
        Assert.Equal(id, CType(list.Items(0).Tag, ReportHistorySnapshot).HistoryID)

        Pick(list, list.Items(0).Text)
        Dim file As String = Temp("Snap1.csv")
        ' The target is prefilled with 4000 '#' characters, so finding no '#' afterwards proves
        ' the export replaced the whole file rather than appending or overwriting only a prefix.
        IO.File.WriteAllText(file, New String("#"c, 4000))
        Using d As New Dialogs
            ' The save dialog returns the prepared path, and the message box that follows is
            ' answered Yes.
            d.File(file).Msg(DialogResult.Yes)
            Click(f, "lvCSV_Click")
            d.Verify()
        End Using
        Assert.Contains("Snapshot text", IO.File.ReadAllText(file))
        Assert.DoesNotContain("#", IO.File.ReadAllText(file))

        ' Button3 deletes the selected snapshot; the server history must then be empty and the
        ' list must be back to its placeholder row.
        Click(f, "Button3_Click")
        Assert.Empty(A.ws.ListReportHistory(path))
        Assert.Equal({"No items available"}, Names(list))
    End Sub

    <Fact>
    Public Sub Removing_a_user_keeps_the_other_policies()
        Dim path As String = Servers.Report(A, Servers.Folder(A), "Pol1")
        ' Two policies are set so that removing one can be shown to leave the other untouched.
        A.ws.SetPolicies(path, {New Policy With {.GroupUserName = "alice", .Roles = {New Role With {.Name = "Browser"}}},
                                New Policy With {.GroupUserName = "bob", .Roles = {New Role With {.Name = "Publisher"}}}})
        Dim f As frmProperties = Properties(path)
        Pick(Member(f, "lvSecurity"), "alice")
        Click(f, "Button1_Click")
        Assert.Equal({"bob:Publisher"}, Users(path))
        Assert.Equal({"bob"}, Names(Member(f, "lvSecurity")))
    End Sub

    <Fact>
    Public Sub Adding_a_user_needs_a_role_and_keeps_the_existing_policies()
        Dim path As String = Servers.Report(A, Servers.Folder(A), "Pol2")
        Dim f As frmProperties = Properties(path)
        Dim refusal As String = Nothing
        Using d As New Dialogs
            ' Runs when frmPolicies opens: the first Add, with a user name but no role checked, is
            ' refused, and the message texts are collected in refusal; the test then checks
            ' Browser and adds again.
            d.On("frmPolicies", Sub(p)
                                    Member(p, "txtBenutzername").Text = "carol"
                                    Using inner As New Dialogs
                                        inner.Msg(DialogResult.OK)
                                        Member(p, "btnAdd").PerformClick()
                                        refusal = String.Join("", inner.Seen)
                                    End Using
                                    ' The role check boxes live inside GroupBox1 and are found by
                                    ' their text.
                                    CType(Member(p, "GroupBox1"), Control).Controls.OfType(Of CheckBox).First(Function(c) c.Text = "Browser").Checked = True
                                    Member(p, "btnAdd").PerformClick()
                                End Sub)
            Click(f, "Button2_Click")
            d.Verify()
        End Using
        Assert.Contains("mindestens eine Rolle", refusal)
        ' The new report already carries BUILTIN\Administrators as Content Manager, so seeing it
        ' next to carol shows that adding merges with the existing policies instead of replacing
        ' them.
        Assert.Equal({"carol:Browser", "BUILTIN\Administrators:Content Manager"}, Users(path))
        Assert.Contains("carol", Names(Member(f, "lvSecurity")))
    End Sub
End Class

' A dialog that adds a user or group with chosen roles to the security policies of one catalog
' item on a report server. The caller must set ReportServer and Item before showing it, because
' Load lists the roles through RS.ws and btnAdd_Click uses CI.Path. Load builds one check box per
' available role. btnAdd_Click collects the checked roles, puts a new policy in front of the
' item's existing ones and writes the whole list back.
Imports System.Windows.Forms

Public Class frmPolicies
    Dim CI As ReportService.CatalogItem
    Dim RS As ReportServer

    Public WriteOnly Property ReportServer() As ReportServer
        Set(ByVal value As ReportServer)
            Me.RS = value
        End Set
    End Property

    Public WriteOnly Property Item() As ReportService.CatalogItem
        Set(ByVal value As ReportService.CatalogItem)
            Me.CI = value
        End Set
    End Property

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Try
            ' A VB array bound is the highest index, so this has one slot more than there are
            ' controls, and only the first u slots get filled.
            Dim roles(GroupBox1.Controls.Count) As ReportService.Role
            Dim u As Integer = 0
            For Each kntRole As Control In GroupBox1.Controls
                ' Every control in GroupBox1 is treated as a CheckBox, and any other kind fails
                ' the cast and ends up in the Catch below.
                If CType(kntRole, CheckBox).Checked = True Then
                    Dim role As New ReportService.Role
                    role.Name = CType(kntRole, CheckBox).Text
                    roles(u) = role
                    u += 1
                End If
            Next

            If u = 0 Then
                MsgBox("Sie müssen mindestens eine Rolle für den Benutzer angeben.", MsgBoxStyle.Critical, "Fehler")
                Exit Sub
            End If

            ' This trims the list to exactly u roles; for example, with 5 boxes and 2 checked,
            ' roles has 6 slots and newroles has 2.
            Dim newroles(u - 1) As ReportService.Role
            For i = 0 To u - 1
                newroles(i) = roles(i)
            Next

            Dim somePolicies As ReportService.Policy() = RS.ws.GetPolicies(CI.Path, True)
            ' There is one extra slot, so the new policy goes at index 0 and each existing policy
            ' shifts up by one; for example, 3 existing policies give 4 entries.
            Dim newPolicies(somePolicies.Length) As ReportService.Policy

            Dim policy As New ReportService.Policy
            policy.GroupUserName = txtBenutzername.Text
            policy.Roles = newroles
            newPolicies(0) = policy

            For i = 0 To somePolicies.Length - 1
                newPolicies(i + 1) = somePolicies(i)
            Next

            RS.ws.SetPolicies(CI.Path, newPolicies)
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            ' Any failure from the casts or the service calls lands here and leaves the dialog
            ' open.
            MsgBox("Fehler beim Anlegen des Benutzers." & vbNewLine & "Bitte überpüfen Sie die Rollen und/oder ob der angegebene Benutzer bereits existiert.", MsgBoxStyle.Critical, "Fehler")
        End Try
    End Sub

    Private Sub frmPolicies_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtBenutzername.Select()
        Dim availableRoles As ReportService.Role() = RS.ws.ListRoles(ReportService.SecurityScopeEnum.All)
        For i = 0 To availableRoles.Length - 1
            Dim cb As New CheckBox
            GroupBox1.Controls.Add(cb)
            cb.AutoSize = True
            ' Docking at the top stacks the boxes vertically, and while a box is docked its
            ' Location has no effect.
            cb.Dock = DockStyle.Top
            cb.Location = New System.Drawing.Point(3, 16)
            cb.Name = "cbRoles" & CStr(i)
            cb.Size = New System.Drawing.Size(255, 17)
            cb.TabIndex = 0
            cb.Text = availableRoles(i).Name
            cb.UseVisualStyleBackColor = True
        Next
    End Sub
End Class

''' <summary>
''' Lets the user choose which supported items to install. Initialize builds one ticked check box
''' per identifier–description pair inside pnlPlugins, stacked alphabetically by description.
''' GetItemsToInstall later copies the ticked ones back into the caller's list. The two methods
''' share state only through those check boxes, whose Tag carries the identifier and Text the
''' description, so Initialize must run first.
''' </summary>
Public Class frmSelectPlugins

    Friend Sub Initialize(ByVal colSupportedItems As SortedList(Of Integer, String))

        ' Orders the check boxes by description, ignoring case; two descriptions that differ only
        ' in case make Add throw.
        Dim colItemsByName As New SortedList(Of String, Integer)(StringComparer.CurrentCultureIgnoreCase)
        Dim nIdentifier As Integer
        Dim nY As Integer
        Dim ctlLastCheckBox As CheckBox = Nothing
        Dim sName As String
        Dim nIndex As Integer

        For nIndex = 0 To colSupportedItems.Count - 1
            nIdentifier = colSupportedItems.Keys(nIndex)
            colItemsByName.Add(colSupportedItems(nIdentifier), nIdentifier)
        Next

        nY = 5

        For nIndex = 0 To colSupportedItems.Count - 1
            sName = colItemsByName.Keys(nIndex)
            nIdentifier = colItemsByName.Item(sName)
            ctlLastCheckBox = New CheckBox
            With ctlLastCheckBox
                .AutoSize = True
                .Name = "CheckBox_" & nIndex.ToString
                .TabIndex = nIndex
                ' The identifier is read back from Tag in GetItemsToInstall.
                .Tag = nIdentifier
                .Text = sName
                .Checked = True
                .Parent = pnlPlugins
                .Location = New Point(0, nY)
                ' The first box sits 5 pixels down, and each later box goes 5 pixels below the
                ' bottom of the one before it.
                nY += .Height + 5
            End With
        Next

        If ctlLastCheckBox IsNot Nothing Then
            ' Resize the form to show everything
            Me.Height = 200 + (colSupportedItems.Count * (ctlLastCheckBox.Height + 5))
            If Me.Height > 600 Then Me.Height = 600
        End If

    End Sub

    Friend Sub GetItemsToInstall(ByVal colItemsToInstall As SortedList(Of Integer, String))

        ' Clearing first means the list ends up holding only the current selection.
        colItemsToInstall.Clear()

        Dim ctlCheckBox As CheckBox
        Dim ctlControl As Control

        For Each ctlControl In pnlPlugins.Controls
            If TypeOf ctlControl Is CheckBox Then
                ctlCheckBox = CType(ctlControl, CheckBox)
                If ctlCheckBox.Checked Then
                    colItemsToInstall.Add(CInt(ctlCheckBox.Tag), ctlCheckBox.Text)
                End If
            End If
        Next

    End Sub

End Class

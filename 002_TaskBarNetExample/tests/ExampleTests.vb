''' <summary>
''' Checks the example form's task bar: that it starts with its two groups, their items and a shared
''' ten-image list, and that each combo box choice sets the theme and label text.
''' </summary>
Public Class ExampleTests

    <Fact>
    Public Sub StartsWithBothGroupsTheirItemsAndTenImages()
        Using form As New TaskBar.Net_Example.Example()
            Dim shown As New List(Of String)
            For Each group In form.TaskBar1.Groups
                shown.Add(group.Text)
                For Each item In group.Items
                    ' Each item is recorded as its image index followed by its text, so "0 Rename
                    ' this folder" means that item uses image 0.
                    shown.Add(item.ImageIndex & " " & item.Text)
                Next
            Next
            Assert.Equal({"File and Folder Tasks", "0 Rename this folder", "1 Move this folder", "2 Copy this folder", "3 Share this folder", "4 Delete this folder",
                          "Other Tasks", "5 Floppy Drive (A:)", "6 Desktop", "7 Share Documents", "8 My Documents", "9 My Computer"}, shown)
            Assert.Same(form.ImageList1, form.TaskBar1.ImageList)
            ' Ten images cover indices 0 through 9, which are the indices the expected list uses.
            Assert.Equal(10, form.ImageList1.Images.Count)
        End Using
    End Sub

    <Fact>
    Public Sub EachComboChoiceSetsThemeAndLabelAndNoChoiceKeepsThem()
        Using form As New TaskBar.Net_Example.Example()
            Dim words = {"Blue", "Olive Green", "Silver", "colors"}
            For i = 0 To 3
                form.ComboBox1.SelectedIndex = i
                ' The combo index is cast straight to the theme enum, so the combo's item order
                ' must match the enum's order.
                Assert.Equal(CType(i, Britevan.Windows.Forms.TaskBar.mNumTheme), form.TaskBar1.Themes)
                Assert.Contains(words(i), form.Label3.Text)
            Next
            ' Clearing the selection comes right after the index 3 pass, and the asserts expect
            ' the Custom theme and the "colors" text afterwards.
            form.ComboBox1.SelectedIndex = -1
            Assert.Equal(Britevan.Windows.Forms.TaskBar.mNumTheme.Custom, form.TaskBar1.Themes)
            Assert.Contains("colors", form.Label3.Text)
        End Using
    End Sub

End Class

''' <summary>The start and the first run of Inventory.</summary>
Public Class StartTests

    Public Sub TestStartShowsWindowWithCategories()
        ' With an empty SubOf, Tools is expected right after "Master Category" in the filter and
        ' also in the category list.
        Sql("insert into Categories (OwnerID,Category,SubOf,CatTree) values (2,'Tools','','M')")
        Dim main = StartInventory()
        Check(main.Text = "Inventory 2017 version 1.0.0.0", "title: " & main.Text)
        Check(main.ComboBox5.Items.Cast(Of String).SequenceEqual({"Master Category", "Tools"}), "master category filter")
        Check(main.ComboBox2.Items.Contains("Tools"), "master category list")
        Check(Messages.Count = 0, "no message box")
    End Sub

    Public Sub TestFirstRunWritesTrialKeyAndFiles()
        Dim main = StartInventory()
        ' The first start is expected to create this key with Name, Version and sd set to today,
        ' plus settings.dta and Backup/glin.bak in the program folder, and a title without
        ' "Trial".
        Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\VELDAZO_Int\sInventory")
        Check(key IsNot Nothing, "registry key")
        Check(CStr(key.GetValue("Name")) = "Small Inventory" AndAlso CStr(key.GetValue("Version")) = "1.0.0.0", "Name and Version")
        Check(CDate(key.GetValue("sd")).Date = Today, "sd is today")
        Check(File.Exists(Path.Combine(Folder, "settings.dta")) AndAlso File.Exists(Path.Combine(Folder, "Backup/glin.bak")), "settings.dta and Backup/glin.bak")
        Check(Not main.Text.Contains("Trial"), "plain title on the first run: " & main.Text)
    End Sub
End Class

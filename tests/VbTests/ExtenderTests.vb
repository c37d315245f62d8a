Imports System.IO
Imports System.IO.Compression
Imports MiteTix.Controls
Imports Xunit

''' <summary>
''' The 013 extenders and SoftLanding on the shipped mfs file (bin/mfs.dat, made by data/Data.csproj),
''' unpacked to mfs.tmp as the programs do, through the Jet OLE DB and DAO stand-ins. The form and
''' control names are those of the 004/015 main form, frmInvIll.
''' </summary>
Public Class ExtenderTests

    ''' <summary>A new folder holding bin/mfs.dat gunzipped to mfs.tmp.</summary>
    Private Shared Function UnpackMfs() As String
        ' Each call makes its own folder under the temp path, named by a fresh GUID, so two tests
        ' never unpack into the same place or overwrite each other's database; the folder is left
        ' behind after the test.
        Dim dir As String = Path.Combine(Path.GetTempPath(), "mfs_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        ' mfs.dat is read from the test output folder; GZipStream decompresses as CopyTo pulls
        ' bytes through it into mfs.tmp, and both Using blocks close their streams before the
        ' folder path is returned.
        Using zip As New GZipStream(File.OpenRead(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "mfs.dat")), CompressionMode.Decompress)
            Using tmp As FileStream = File.Create(Path.Combine(dir, "mfs.tmp"))
                zip.CopyTo(tmp)
            End Using
        End Using
        Return dir
    End Function

    ''' <summary>The connection string as 004 frmInvIll.Startup.vb InitGui0 builds it.</summary>
    Private Shared Function MfsConnection(ByVal TempFolder As String) As String
        ' The string is built in three pieces: provider, data source, password. The folder is
        ' joined to mfs.tmp with a backslash, not Path.Combine, as the form builds it.
        Dim connectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;"
        connectionString = connectionString + "Data Source=" + TempFolder + "\mfs.tmp; "
        connectionString = connectionString + "Jet OLEDB:database Password=<db-password>;"
        Return connectionString
    End Function

    <Fact>
    Public Sub TitleMessageF1_FillTheFormInEnglishThenFrench()
        Dim TempFolder As String = UnpackMfs()
        ' The form is never shown; it only gives its name, which the extenders use with each
        ' control's name to find their rows, so both names must match rows in the database.
        Dim f As New Form With {.Name = "frmInvIll"}
        Dim lbl As New MiteTix.Controls.Label With {.Name = "lblPayoutFreq"}
        Dim cbo As New MiteTix.Controls.ComboBox With {.Name = "cboClProv"}
        f.Controls.AddRange({lbl, cbo})
        ' Each extender is switched on per control before anything is loaded. The label gets only
        ' a caption; the combo box gets a caption, its items, a prompt and an F1 help text.
        Dim TitleEx1 As New TitleEx, MessageEx1 As New MessageEx, F1HelpMessageEx1 As New F1HelpMessageEx
        TitleEx1.SetLanguage(lbl, True)
        TitleEx1.SetLanguage(cbo, True)
        MessageEx1.SetMessage(cbo, True)
        F1HelpMessageEx1.SetF1HelpMessage(cbo, True)

        ' as InitGui0: load everything, then the file is deleted
        TitleEx1.Language = LanguageTypes.English
        ' Each extender is set up the same way: language, connection and form name first, then its
        ' Get call reads this form's rows, and only then do its Refresh calls write them onto the
        ' controls.
        TitleEx1.ConnectionString = MfsConnection(TempFolder)
        TitleEx1.formName() = f.Name
        TitleEx1.GetCaptionSet()
        TitleEx1.RefreshCaptions()
        TitleEx1.RefreshItems()
        MessageEx1.Language = LanguageTypes.English
        MessageEx1.ConnectionString = MfsConnection(TempFolder)
        MessageEx1.formName() = f.Name
        MessageEx1.GetMessageSets()
        MessageEx1.RefreshMessages(Nothing, Nothing)
        F1HelpMessageEx1.Language = LanguageTypes.English
        F1HelpMessageEx1.ConnectionString = MfsConnection(TempFolder)
        F1HelpMessageEx1.formName() = f.Name
        F1HelpMessageEx1.GetF1HelpMessageSets()
        F1HelpMessageEx1.RefreshF1HelpMessages()
        ' The file is deleted before any assertion and before the switch to French, so everything
        ' below must come from what the Get calls kept in memory, not from new queries.
        File.Delete(TempFolder & "\mfs.tmp")

        Assert.Equal("Frequency", lbl.Text)
        ' The first and last of the 14 items are read as items 0 and 13.
        Assert.Equal(14, cbo.Items.Count)
        Assert.Equal("Alberta|Federal (pension legislation)", cbo.Items(0) & "|" & cbo.Items(13))
        Assert.StartsWith("Select the province", cbo.PromptMessage)
        Assert.StartsWith("The province sets the tax rates", cbo.F1HelpMessage)

        ' as InitGuiLanguage: only the language changes
        cbo.SelectedIndex = 10
        TitleEx1.Language = LanguageTypes.French
        TitleEx1.RefreshCaptions()
        ' Only the Refresh calls run again here; the Get calls are not repeated, since the file is
        ' already gone.
        TitleEx1.RefreshItemsDueToLangugaeChange()
        MessageEx1.Language = LanguageTypes.French
        MessageEx1.RefreshMessages(Nothing, Nothing)
        F1HelpMessageEx1.Language = LanguageTypes.French
        F1HelpMessageEx1.RefreshF1HelpMessages()

        Assert.Equal("Fréquence", lbl.Text)
        Assert.Equal("Québec", cbo.Text)
        Assert.StartsWith("Choisissez la province", cbo.PromptMessage)
        Assert.StartsWith("La province détermine", cbo.F1HelpMessage)
    End Sub

    <Fact>
    Public Sub TabOrderFromGUIFields_AndLumpSumTable()
        Dim TempFolder As String = UnpackMfs()
        Dim f As New Form With {.Name = "frmInvIll"}
        Dim lbl As New MiteTix.Controls.Label With {.Name = "lblPayoutFreq"}
        Dim cbo As New MiteTix.Controls.ComboBox With {.Name = "cboClProv"}
        f.Controls.AddRange({lbl, cbo})
        ' With the Database setting, RefreshAllControls takes each registered control's TabIndex
        ' from this form's rows instead of keeping the designer's order.
        Dim TabOrderEx1 As New TabOrderEx With {.TabOrderSetting = TabOrderType.Database}
        TabOrderEx1.SetTabOrder(lbl, True)
        TabOrderEx1.SetTabOrder(cbo, True)
        TabOrderEx1.ConnectionString = MfsConnection(TempFolder)
        TabOrderEx1.formName() = f.Name
        TabOrderEx1.RefreshAllControls()
        Assert.Equal(95, lbl.TabIndex)
        Assert.Equal(15, cbo.TabIndex)

        Dim ACEAdHocPremium As New ArrayContainerEx
        ACEAdHocPremium.ConnectionString = MfsConnection(TempFolder)
        ' GetListTable fills dt from the query; its first column, Year, is what ResetArray works
        ' on.
        ACEAdHocPremium.GetListTable("select * from LumpSumXXX order by year")
        ' The first and last arguments bound the years kept: 2030 to 2032 gives the three rows
        ' 2030, 2031 and 2032.
        ACEAdHocPremium.ResetArray(2030, 2030, 2032)
        Assert.Equal("Year", ACEAdHocPremium.dt.Columns(0).ColumnName)
        Assert.Equal({2030, 2031, 2032}, ACEAdHocPremium.dt.Rows.Cast(Of DataRow)().Select(Function(r) CInt(r(0))))
        ' the start year moves back twice: each missing year is added once
        ACEAdHocPremium.ResetArray(2028, 2030, 2032)
        ACEAdHocPremium.ResetArray(2027, 2030, 2032)
        Assert.Equal({2027, 2028, 2029, 2030, 2031, 2032}, ACEAdHocPremium.dt.Rows.Cast(Of DataRow)().Select(Function(r) CInt(r(0))).OrderBy(Function(y) y))
    End Sub

    <Fact>
    Public Sub SoftLanding_CaptionsAndRuleMessagesInFrench()
        Dim TempFolder As String = UnpackMfs()
        Dim f As New Form
        ' A minimum of 1000 and a maximum of 500000 make the text 50 set below out of range. Both
        ' controls name the same red flag list, mfs.
        Dim txt As New TextBoxNumber With {.Name = "txtCurrSav", .HasMin = True, .MinValue = 1000, .HasMax = True, .MaxValue = 500000, .RedFlagListID = "mfs"}
        Dim cbo As New MiteTix.Controls.ComboBox With {.Name = "cboClProv", .RedFlagListID = "mfs"}
        f.Controls.AddRange({txt, cbo})
        Dim list As RedFlagList = RedFlagListManager.GetList("mfs")
        txt.Text = "50"
        ' AddFromContainer collects the controls of the form that are tied to this list.
        ' DoNotCheckEnabled makes it ignore their enabled state; the form itself is never shown.
        list.AddFromContainer(f, True, DoNotCheckEnabled:=True)

        ' The dialog reads its captions and rule messages from the database at this path, for the
        ' rows of the form named by QuoteID, in the language given as a word.
        Dim dlg As SoftLanding = list.GetSoftLandingDlg()
        dlg.DatabasePath = TempFolder & "\mfs.tmp"
        dlg.Password = "<db-password>"
        dlg.QuoteID = "frmInvIll"
        dlg.Language = "French"
        ' Closing the dialog as soon as it is shown lets ShowDialog return after the list has been
        ' filled, with no user needed.
        AddHandler dlg.Shown, Sub(s, e) dlg.Close()
        dlg.ShowDialog()

        Assert.Equal("Erreurs de saisie", dlg.Text)
        ' The list's rows are keyed by item text, the control name. Subitem 1 holds the field's
        ' caption and subitem 3 its message.
        Dim rows = dlg.Controls.OfType(Of ListView)().Single().Items.Cast(Of ListViewItem)().ToDictionary(Function(i) i.Text)
        Assert.Equal("Province", rows("cboClProv").SubItems(1).Text)
        Assert.Equal("Veuillez choisir une province.", rows("cboClProv").SubItems(3).Text)
        ' \s accepts whatever space character the French number format puts between the thousands
        ' groups.
        Assert.Matches("^Le dépôt initial doit se situer entre 1\s000 \$ et 500\s000 \$\.$", rows("txtCurrSav").SubItems(3).Text)
    End Sub
End Class

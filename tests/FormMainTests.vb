<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test works FormMain as the program creates it, in the folder that holds "backup source".
''' Message boxes and the open-file dialog are modal; a timer answers them while they wait.
''' </summary>
Public Class FormMainTests
    Implements IDisposable

    ''' <summary>
    ''' Base folder of the test run. The constructor and Dispose both set the current directory back
    ''' to it, so relative paths such as "tmp result" and "backup source" resolve here for each
    ''' test.
    ''' </summary>
    Private ReadOnly home As String = AppDomain.CurrentDomain.BaseDirectory
    ' A log of its own for each test, so that a stand-in started late by an earlier test writes elsewhere.
    Private ReadOnly stubLog As String = Path.GetTempFileName()
    ''' <summary>
    ''' Holds the text of each message box that AnswerDialogs closed, in the order they were
    ''' answered. Tests compare the whole list, so an unexpected box makes the assertion fail.
    ''' </summary>
    Private ReadOnly messages As New List(Of String)
    ''' <summary>
    ''' Created by the first Open of a test and kept running if that test opens the form again.
    ''' Dispose calls Dispose on it directly, so every test here calls Open at least once.
    ''' </summary>
    Private answerTimer As Timer
    ' The files the open-file dialog chooses; Nothing cancels it.
    Private chosenFiles As String()
    ''' <summary>
    ''' The most recently opened FormMain. AnswerDialogs and DialogField read its OpenFileDialog1,
    ''' so after a reopen they act on the new instance.
    ''' </summary>
    Private form As FormMain

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this runs before every test and clears the
    ''' output folder and the saved name, authors and history that an earlier test may have left.
    ''' </summary>
    Public Sub New()
        Environment.CurrentDirectory = home
        ' Processes started by the form inherit this variable, so whatever they log goes to this
        ' test's file.
        Environment.SetEnvironmentVariable("STUB_LOG", stubLog)
        ' Removing earlier output lets GenerateRefusesIncompleteInput prove that no assembly.xml
        ' was written.
        If Directory.Exists("tmp result") Then Directory.Delete("tmp result", True)
        My.Settings.LastName = ""
        My.Settings.LastAuthor = ""
        My.Settings.AuthorList.Clear()
        My.Settings.ModsHistory.Clear()
    End Sub

    ''' <summary>
    ''' Closes every form still open, including FormHistory, so none carries into the next test.
    ''' ToList copies the collection first, because closing a form removes it from OpenForms while
    ''' the loop walks it.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Close()
        Next
        answerTimer.Dispose()
        ' StartWithoutBackupSourceWarnsOnceAndGoesOn moves the current directory, so it is
        ' restored here.
        Environment.CurrentDirectory = home
    End Sub

    ''' <summary>
    ''' This is a Windows Forms timer, so Tick runs on the UI thread. A modal dialog pumps its own
    ''' message loop, so the timer still ticks while MessageBox.Show or ShowDialog is waiting.
    ''' </summary>
    Private Sub Open()
        If answerTimer Is Nothing Then
            answerTimer = New Timer With {.Interval = 50}
            AddHandler answerTimer.Tick, AddressOf AnswerDialogs
            answerTimer.Start()
        End If
        form = New FormMain()
        ' Show is not modal, so Open returns once the form has loaded.
        form.Show()
    End Sub

    ''' <summary>
    ''' Runs every 50 ms. A message box is recognised by its internal type name, and the open-file
    ''' dialog by a window title equal to the dialog's Title.
    ''' </summary>
    Private Sub AnswerDialogs(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name = "MessageBoxForm" Then
                ' The text is read from a private field by reflection and recorded before the box
                ' is closed, so messages keeps the order in which the boxes appeared.
                messages.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f)))
                f.Close()
            ElseIf f.Text = form.OpenFileDialog1.Title Then
                If chosenFiles Is Nothing Then
                    f.Close()
                Else
                    ' Several files are typed as quoted names separated by spaces, for example
                    ' "a.wft" "b.wtd", which the file-name box accepts for a multiple choice. The
                    ' Open button then confirms them.
                    DialogField(Of ComboBox)("fileNameComboBox").Text = String.Join(" ", chosenFiles.Select(Function(s) """" & s & """"))
                    DialogField(Of Button)("openSaveButton").PerformClick()
                End If
            End If
        Next
    End Sub

    Private Function DialogField(Of T)(name As String) As T
        ' Reads a private FileDialog field by name from the form's dialog and casts it to T.
        Return CType(GetType(FileDialog).GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(form.OpenFileDialog1), T)
    End Function

    ''' <summary>Raises a control's event as the user's action would, through its On method.</summary>
    Private Shared Sub Raise(control As Control, onMethod As String, e As EventArgs)
        ' NonPublic lets GetMethod find protected methods such as OnLeave or OnEnter. Invoking one
        ' runs the handlers FormMain attached, without real focus or mouse input.
        control.GetType().GetMethod(onMethod, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(control, {e})
    End Sub

    ''' <summary>
    ''' Writes each named file under home\modded with the text "modded " plus its name, so a copy
    ''' can be identified by its contents; for example, fast.wft holds "modded fast.wft". Returns
    ''' full paths in the order given.
    ''' </summary>
    Private Function ModdedFiles(ParamArray names() As String) As String()
        Dim folder As String = Path.Combine(home, "modded")
        Directory.CreateDirectory(folder)
        Return names.Select(Function(n)
                                Dim sFile As String = Path.Combine(folder, n)
                                File.WriteAllText(sFile, "modded " & n)
                                Return sFile
                            End Function).ToArray()
    End Function

    Private Function Items(box As ComboBox) As String()
        ' Cast throws if any item is not a String.
        Return box.Items.Cast(Of String).ToArray()
    End Function

    ''' <summary>
    ''' Polls up to 100 times at 50 ms, about five seconds, until the log has at least count lines,
    ''' because started processes write to it on their own schedule. After the limit it returns
    ''' whatever is there, and the caller's assertion reports the shortfall.
    ''' </summary>
    Private Function WaitForLog(count As Integer) As String()
        For i As Integer = 1 To 100
            If File.ReadAllLines(stubLog).Length >= count Then Exit For
            Threading.Thread.Sleep(50)
        Next
        Return File.ReadAllLines(stubLog)
    End Function

    ''' <summary>
    ''' Fills every field as a user would, then clicks Generate. Leave is raised right after typing
    ''' the vehicle, so the form resolves the typed name to a list entry before Generate checks the
    ''' selection.
    ''' </summary>
    Private Sub Generate(vehicle As String, files As String(), handling As String, handling2 As String)
        form.edtName.Text = "Fast " & vehicle
        form.cbAuthor.Text = "Ann"
        form.cbCarList.Text = vehicle
        Raise(form.cbCarList, "OnLeave", EventArgs.Empty)
        ' Cleared first so a later Generate in the same test does not keep the earlier call's
        ' files.
        form.listModdedModels.Items.Clear()
        form.listModdedModels.Items.AddRange(files)
        form.edtHandling.Text = handling
        form.edtHandlingAux.Text = handling2
        form.edtVehicles.Text = vehicle & ", " & vehicle & ", car, NEW"
        form.edtCarcols.Text = vehicle & ", 9,9"
        form.btGenerate.PerformClick()
    End Sub

    <Fact>
    Public Sub StartShowsSavedNameAndAuthorsAndMainVehicles()
        My.Settings.LastName = "Fast admiral"
        ' "Ann" is saved twice, but the next assertion expects one entry, so the form drops
        ' duplicate authors.
        My.Settings.AuthorList.AddRange({"Ann", "Bob", "Ann"})
        My.Settings.LastAuthor = "Bob"
        Open()

        Assert.Equal("Fast admiral", form.edtName.Text)
        Assert.Equal({"Ann", "Bob"}, Items(form.cbAuthor))
        Assert.Equal("Bob", form.cbAuthor.Text)
        Assert.Equal({"ADMIRAL       [CAR]   Admiral", "BANSHEE       [CAR]   Banshee", "MAVERICK      [HELI]   Maverick"}, Items(form.cbCarList))
        Assert.Empty(messages)
    End Sub

    <Fact>
    Public Sub StartWithoutBackupSourceWarnsOnceAndGoesOn()
        ' This new folder has no "backup source", so loading the vehicle list fails.
        Environment.CurrentDirectory = Directory.CreateDirectory(Path.Combine(home, "empty")).FullName
        Open()
        ' Switching episode reloads the list, yet the test still expects a single message.
        form.rbTLaD.Checked = True
        ' Once the list failed, an unknown vehicle is not reported either.
        form.cbCarList.Text = "admiral"
        Raise(form.cbCarList, "OnLeave", EventArgs.Empty)

        Assert.Single(messages)
        Assert.StartsWith("Error loading vehicle backup files: ", messages(0))
        Assert.Empty(form.cbCarList.Items)
    End Sub

    <Fact>
    Public Sub EpisodeButtonsListThatEpisodesVehicles()
        Open()
        ' Each episode button replaces the list with that episode's vehicles, and rbMain brings
        ' back the three main ones.
        form.rbTBoGT.Checked = True
        Assert.Equal({"BULLET        [CAR]   Bullet", "BUZZARD       [HELI]   Buzzard"}, Items(form.cbCarList))
        form.rbTLaD.Checked = True
        Assert.Equal({"HEXER         [BIKE]   Hexer", "DIABOLUS      [BIKE]   Diabolus", "TUG           [BOAT]   Tug"}, Items(form.cbCarList))
        form.rbMain.Checked = True
        Assert.Equal(3, form.cbCarList.Items.Count)
        Assert.StartsWith("ADMIRAL", Items(form.cbCarList)(0))
    End Sub

    <Fact>
    Public Sub LeavingTheVehicleBoxSelectsTheFirstMatchOrSaysNotFound()
        Open()
        ' Letter case is ignored. "bAN" selects index 1, the Banshee entry, not Admiral at 0.
        form.cbCarList.Text = "bAN"
        Raise(form.cbCarList, "OnLeave", EventArgs.Empty)
        Assert.Equal(1, form.cbCarList.SelectedIndex)
        Assert.Empty(messages)

        form.cbCarList.Text = "infernus"
        Raise(form.cbCarList, "OnLeave", EventArgs.Empty)
        Assert.Equal({"Vehicle not found."}, messages)
    End Sub

    <Fact>
    Public Sub EnteringOrClickingTheModelListChoosesFiles()
        Open()
        chosenFiles = ModdedFiles("fast.wft", "fast.wtd")
        ' The dialog is modal, so Raise returns only after the timer has answered it.
        Raise(form.listModdedModels, "OnEnter", EventArgs.Empty)
        Assert.Equal(chosenFiles, form.listModdedModels.Items.Cast(Of String))

        ' A cancelled choice leaves the list as it was.
        Dim before As String() = chosenFiles
        chosenFiles = Nothing
        Raise(form.listModdedModels, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        Assert.Equal(before, form.listModdedModels.Items.Cast(Of String))
    End Sub

    <Fact>
    Public Sub LeavingNameAndAuthorSavesThemForTheNextStart()
        Open()
        form.edtName.Text = "Red bullet"
        ' Close followed by Reload drops any unsaved in-memory settings, so the reopened form
        ' shows only what Leave actually saved.
        Raise(form.edtName, "OnLeave", EventArgs.Empty)
        form.cbAuthor.Text = "Zed"
        Raise(form.cbAuthor, "OnLeave", EventArgs.Empty)
        form.Close()

        My.Settings.Reload()
        Open()
        Assert.Equal("Red bullet", form.edtName.Text)
        Assert.Equal("Zed", form.cbAuthor.Text)
    End Sub

    <Fact>
    Public Sub GenerateForMainWritesBothSectionsAndThePackage()
        Open()
        ' readme.txt is passed in, yet only .wft and .wtd files appear in the package below.
        Generate("admiral", ModdedFiles("fast.wft", "fast.wtd", "readme.txt"), "ADMIRAL 1900.0 2.0", "")

        Assert.Equal({"Files generated at tmp result folder."}, messages)
        Assert.Equal("modded fast.wft", File.ReadAllText("tmp result/content/admiral.wft"))
        Assert.Equal("modded fast.wtd", File.ReadAllText("tmp result/content/admiral.wtd"))
        ' Backups of the original files, used by the Restore section.
        Assert.True(File.Exists("tmp result/content/backup/admiral.wft"))
        Assert.True(File.Exists("tmp result/content/backup/admiral.wtd"))
        Dim xml As String = File.ReadAllText("tmp result/assembly.xml")
        Assert.Contains("<target> <game>IV</game> <game>EFLC</game> </target>", xml)
        For Each game As String In {"IV", "EFLC"}
            Assert.Contains("<content gameID=""" & game & """ name=""Install - Replaces: admiral""", xml)
            Assert.Contains("<content gameID=""" & game & """ name=""Restore""", xml)
        Next
        ' Main-game vehicles are replaced inside vehicles.img.
        Assert.Contains("<archive:open path=""\pc\models\cdimages\vehicles.img""", xml)
        Assert.Contains("<replace line=""admiral"" condition=""StartWith"">ADMIRAL 1900.0 2.0</replace>", xml)
        ' The original line from "backup source", written into the Restore section.
        Assert.Contains("<replace line=""admiral"" condition=""StartWith"">ADMIRAL     1650.0  2.20", xml)
        Assert.Contains(">admiral, admiral, car, ADMIRAL, ADMIRAL, VEH@LOW", xml)
        Assert.Contains(">admiral, 1,1, 3,3, 5,5, 7,7</replace>", xml)
        Assert.Contains("<add source=""content\backup\admiral.wtd"">admiral.wtd</add>", xml)
        Using zip As Compression.ZipArchive = Compression.ZipFile.OpenRead("tmp result/Result.oiv")
            ' Separators are normalised and names sorted ordinally, so the check holds whatever
            ' order and separator the zip uses.
            Assert.Equal({"assembly.xml", "content/admiral.wft", "content/admiral.wtd", "content/backup/admiral.wft", "content/backup/admiral.wtd"},
                         zip.Entries.Select(Function(z) z.FullName.Replace("\", "/")).OrderBy(Function(s) s, StringComparer.Ordinal))
        End Using
        Assert.Equal({"explorer.exe: showing folder .\tmp result"}, WaitForLog(1))

        ' A second package with the same name and author adds neither again.
        form.btGenerate.PerformClick()
        ' After the second click, each list still holds one entry.
        Assert.Equal({"Ann"}, My.Settings.AuthorList.Cast(Of String))
        Assert.Equal({"Fast admiral   -   Author: Ann   -   Replacing: admiral   [Main]"}, My.Settings.ModsHistory.Cast(Of String))

        ' A name or data line with "&" or "<" is escaped, so the manifest stays well-formed.
        form.edtName.Text = "Fast & <loud>"
        form.edtHandling.Text = "ADMIRAL 1900.0 & 2.0"
        form.btGenerate.PerformClick()
        Dim manifest As New Xml.XmlDocument()
        ' With Namespaces off, the reader accepts undeclared prefixes such as archive: and text:.
        ' Load throws if the name or line was not escaped.
        Using reader As New Xml.XmlTextReader("tmp result/assembly.xml") With {.Namespaces = False}
            manifest.Load(reader)
        End Using
        Assert.Equal("Fast & <loud>", manifest.SelectSingleNode("/package/metadata/name").InnerText)
        Assert.Equal("ADMIRAL 1900.0 & 2.0", manifest.SelectSingleNode("//replace").InnerText)
        ' The earlier package is not zipped into the new one.
        Using zip As Compression.ZipArchive = Compression.ZipFile.OpenRead("tmp result/Result.oiv")
            ' The first run left Result.oiv inside "tmp result", the folder being packed.
            Assert.DoesNotContain("Result.oiv", zip.Entries.Select(Function(z) z.FullName))
        End Using
    End Sub

    <Fact>
    Public Sub GenerateForAnEpisodeWritesOnlyTheEflcSection()
        Open()
        ' Selected before Generate so that the list holds tug.
        form.rbTLaD.Checked = True
        Generate("tug", ModdedFiles("boat.wft"), "TUG 9500.0", "% TUG 0.9 1.0")

        Assert.Equal({"Files generated at tmp result folder."}, messages)
        Dim xml As String = File.ReadAllText("tmp result/assembly.xml")
        Assert.Contains("<target> <game>EFLC</game> </target>", xml)
        Assert.DoesNotContain("gameID=""IV""", xml)
        Assert.Contains("<content gameID=""EFLC"" name=""Restore""", xml)
        Assert.Contains("<text:open path=""\TLaD\common\data\handling.dat""", xml)
        Assert.Contains("<insert where=""Before"" line=""^"" condition=""StartWith"">% TUG 0.9 1.0</insert>", xml)
        Assert.Contains("<insert where=""Before"" line=""^"" condition=""StartWith"">% TUG       0.40", xml)
        Assert.Contains("<add source=""content\tug.wft"">tug.wft</add>", xml)
        ' Only a .wft was given, so no .wtd entry appears.
        Assert.DoesNotContain("content\tug.wtd", xml)
        Assert.Equal({"Fast tug   -   Author: Ann   -   Replacing: tug   [TLaD]"}, My.Settings.ModsHistory.Cast(Of String))
    End Sub

    <Fact>
    Public Sub GenerateRefusesIncompleteInput()
        Open()
        ' Clicked with nothing filled in, which gives the first message.
        form.btGenerate.PerformClick()
        Generate("banshee", {}, "", "")
        ' The handling line names ADMIRAL while banshee is selected.
        Generate("banshee", ModdedFiles("fast.wft"), "ADMIRAL 1900.0", "")
        ' The second line names MAVERICK.
        Generate("banshee", ModdedFiles("fast.wft"), "BANSHEE 1900.0", "$ MAVERICK 1.0")
        ' Neither file has a .wft or .wtd extension.
        Generate("banshee", ModdedFiles("fast.dff", "notes.txt"), "", "")

        Assert.Equal({"Select a vehicle to replace.",
                      "Select the modded vehicle files.",
                      "Your handling line seems to be wrong, the vehicle name is missing.",
                      "Your second handling line seems to be wrong, the vehicle name is missing.",
                      "None of the vehicle files are correct for copy (.wft or .wtd)."}, messages)
        ' No refused attempt writes a manifest or a history entry.
        Assert.False(File.Exists("tmp result/assembly.xml"))
        Assert.Empty(My.Settings.ModsHistory)
    End Sub

    <Fact>
    Public Sub HistoryListsTheGeneratedPackages()
        Open()
        Generate("maverick", ModdedFiles("heli.wtd"), "", "")
        form.btHistoric.PerformClick()

        ' Single fails unless exactly one history window is open.
        Dim history As FormHistory = Application.OpenForms.OfType(Of FormHistory).Single()
        Assert.Equal({"Fast maverick   -   Author: Ann   -   Replacing: maverick   [Main]"}, history.listHistory.Items.Cast(Of String))
    End Sub

    <Fact>
    Public Sub LinksAndLogoOpenTheirPages()
        Open()
        Raise(form.LinkLabel1, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        Raise(form.LinkLabel2, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(form.LinkLabel2.Links(0)))
        Raise(form.LinkLabel3, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(form.LinkLabel3.Links(0)))
        Raise(form.Panel2, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))

        ' Sorted because the four processes may finish their log lines in any order. Two of the
        ' actions open the same page.
        Assert.Equal({"browser: opening www.facebook.com/ExampleModderPage",
                      "browser: opening www.facebook.com/ExampleModderPage",
                      "browser: opening www.modsblog.example",
                      "browser: opening www.youtube.com/user/ExampleModder"}, WaitForLog(4).OrderBy(Function(s) s, StringComparer.Ordinal))
    End Sub
End Class

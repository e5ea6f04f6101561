' Builds an installable package that swaps one vehicle's model files and data lines, using the
' vehicle chosen from a list and the modded files the user picks. loadCarList fills the vehicle
' list from vehicles.ide in the backup source folder of the checked radio button (main, TBoGT or
' TLaD). btGenerate_Click parses the chosen entry, copies the modded .wft/.wtd files and the
' matching originals under "tmp result", looks up the original data lines and writes assembly.xml
' with an install section and a restore section. writeXMLLine sends each XML line either to the IV
' block, written at once, or to the EFLC block, buffered until the end. The folder is then zipped
' into Result.oiv and opened in Explorer, while author names, the last mod name and a history
' entry are kept in My.Settings.
Imports System.IO
Imports System.IO.Compression

Public Class FormMain
    ''' <summary>
    ''' The backup source folders are relative to the working directory and end in a backslash,
    ''' because file names are appended to them directly.
    ''' </summary>
    Const mainDir As String = ".\backup source\main\"
    Const tbogtDir As String = ".\backup source\tbogt\"
    Const tladDir As String = ".\backup source\tlad\"

    ''' <summary>
    ''' Set to false after the first failed list load, so the error box appears only once. While
    ''' false, btGenerate_Click skips the lookup of original data lines and cbCarList_Leave stops
    ''' warning about unknown vehicles.
    ''' </summary>
    Dim bShowVehLoadError As Boolean = True

    ''' <summary>
    ''' Rebuilds cbCarList from sBaseFolder's vehicles.ide. Each listed entry is "&lt;field 3 padded
    ''' to 15&gt;[&lt;FIELD 2&gt;]   &lt;field 0&gt;", and btGenerate_Click later splits that format
    ''' back apart on "[" and "]".
    ''' </summary>
    Private Sub loadCarList(ByVal sBaseFolder As String)
        Dim sr As StreamReader = Nothing
        Try
            sr = New StreamReader(sBaseFolder & "vehicles.ide")
            Dim sLine As String = ""
            Dim aLine() As String
            Dim sSpaces As String
            Dim sTmp As String

            cbCarList.Items.Clear()

            Do While (sr.EndOfStream = False)
                sLine = sr.ReadLine().Trim

                ' Blank lines and lines starting with "#" are skipped. Only lines with at least
                ' four comma fields are listed.
                If (sLine.Length > 0) AndAlso ((sLine.Substring(0, 1) = "#") = False) Then
                    aLine = sLine.Split({","c}, 100)
                    If (aLine.Length >= 4) Then
                        ' Only the first letter is upper-cased. A field kept its leading space
                        ' from the split, so that space is the "first letter" and the text is
                        ' trimmed only when the entry is added.
                        sTmp = aLine(3).Substring(0, 1).ToUpper & aLine(3).Substring(1, aLine(3).Length - 1)
                        ' The padding aligns the bracket column. A name of 15 characters or more
                        ' gives a zero or negative count, so dupeString returns "" and no padding
                        ' is added.
                        sSpaces = Me.dupeString(" ", 15 - sTmp.Length)
                        sLine = aLine(0).Substring(0, 1).ToUpper() & aLine(0).Substring(1, aLine(0).Length - 1)

                        ' Example: the line "abc,x,y,def" gives sTmp "Def" and 12 spaces, so the
                        ' entry is "Def            [Y]   Abc".
                        cbCarList.Items.Add(sTmp.Trim & sSpaces & "[" & aLine(2).Trim.ToUpper & "]   " & sLine)
                    End If
                End If
            Loop
            ' Clears the selection so that no vehicle from the previously loaded folder stays
            ' chosen.
            cbCarList.SelectedIndex = -1
            cbCarList.Text = ""
        Catch ex As Exception
            If (bShowVehLoadError) Then
                bShowVehLoadError = False
                MsgBox("Error loading vehicle backup files: " & ex.Message & vbNewLine & vbNewLine & "You will not be able to create the backup section.", vbExclamation)
            End If
        Finally
            ' Closing in Finally releases the file even when reading or parsing throws.
            If (sr IsNot Nothing) Then
                sr.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Appends sChar until the result is at least cont characters long. A cont of zero or less
    ''' returns "", and a multi-character sChar can overshoot the length.
    ''' </summary>
    Private Function dupeString(ByVal sChar As String, ByVal cont As Short) As String
        dupeString = ""
        Do While (dupeString.Length < cont)
            dupeString &= sChar
        Loop
    End Function

    Private Sub cbCarList_Leave(sender As Object, e As EventArgs) Handles cbCarList.Leave
        ' FindString does a case-insensitive prefix match and returns the first matching index or
        ' -1. Entries begin with the field 3 name, so typing the start of that name selects it.
        Dim itemID As Short = Me.cbCarList.FindString(Me.cbCarList.Text)

        If (itemID = -1) Then
            If (bShowVehLoadError) Then
                MsgBox("Vehicle not found.", vbCritical)
            End If
        Else
            Me.cbCarList.SelectedIndex = itemID
        End If
    End Sub

    ''' <summary>
    ''' Validates the inputs, then runs the whole build: it parses names, copies files, looks up
    ''' original lines, writes assembly.xml, zips the folder, records history and opens the folder.
    ''' </summary>
    Private Sub btGenerate_Click(sender As Object, e As EventArgs) Handles btGenerate.Click
        If (cbCarList.Text = "") Then
            MsgBox("Select a vehicle to replace.", vbExclamation)
            ' Focusing listModdedModels raises its Enter handler, which opens the file dialog
            ' straight away.
            Me.cbCarList.Focus()
        ElseIf (listModdedModels.Items.Count = 0) Then
            MsgBox("Select the modded vehicle files.", vbExclamation)
            Me.listModdedModels.Focus()
        Else
            ' CreateDirectory creates both "tmp result" and its sub-folders in one call.
            If (Directory.Exists(".\tmp result\content\backup") = False) Then
                Directory.CreateDirectory(".\tmp result\content\backup")
            End If

            'Add author to list
            If (Me.cbAuthor.Text.Trim <> "") Then
                ' The trimmed author is saved to the settings list and added to the combo box,
                ' each only once.
                If (My.Settings.AuthorList.Contains(Me.cbAuthor.Text.Trim) = False) Then
                    My.Settings.AuthorList.Add(Me.cbAuthor.Text.Trim)
                    My.Settings.Save()
                End If
                If (Me.cbAuthor.Items.IndexOf(Me.cbAuthor.Text.Trim) = -1) Then
                    Me.cbAuthor.Items.Add(Me.cbAuthor.Text.Trim)
                End If
            End If

            ' This prefix goes inside the package paths. For main it stays empty, so those paths
            ' start at "\pc" or "\common".
            Dim sBasePath As String = ""
            If (rbTBoGT.Checked) Then
                sBasePath = "\TBoGT"
            ElseIf (rbTLaD.Checked) Then
                sBasePath = "\TLaD"
            End If

            ' Trimmed text is written back to the boxes, and the later length checks rely on it.
            Me.edtHandling.Text = Me.edtHandling.Text.Trim()
            Me.edtHandlingAux.Text = Me.edtHandlingAux.Text.Trim()
            Me.edtVehicles.Text = Me.edtVehicles.Text.Trim()
            Me.edtCarcols.Text = Me.edtCarcols.Text.Trim()

            ' Lower-cased, so the file names and the XML use the model name in lower case.
            Dim sModelName As String = Me.cbCarList.Text.ToLower

            ' Free text without brackets is turned into "text [x] text", so the same text serves
            ' as both the model name and the display name. For example, "abc" gives "abc" for
            ' both.
            If (sModelName.Contains("]") = False) Then
                sModelName &= " [x] " & sModelName
            End If

            ' The text after the first "]" becomes the model name. For example, "def
            ' [y]   abc" gives "abc".
            Dim aLine() As String = sModelName.Split({"]"c}, 100)
            Try
                sModelName = aLine(1).Trim
            Catch ex As Exception
                MsgBox("Error obtaining model name.", vbCritical)
                Exit Sub
            End Try

            Dim sCurrentCarName As String = Me.cbCarList.Text.ToLower
            If (sCurrentCarName.Contains("[") = False) Then
                sCurrentCarName &= " [x] " & sCurrentCarName
            End If
            ' The text before "[" is the display name (field 3). For example, "def" is used to
            ' match handling.dat lines.
            sCurrentCarName = sCurrentCarName.Substring(0, sCurrentCarName.IndexOf("[")).Trim
            Dim handlingID As String = ""
            Dim iCopied As Short = 0

            ' Each non-empty handling box must contain the display name, compared without case.
            ' Empty boxes pass this check.
            If (Me.edtHandling.Text.Length > 0) AndAlso (Me.edtHandling.Text.ToLower.IndexOf(sCurrentCarName.ToLower) = -1) Then
                MsgBox("Your handling line seems to be wrong, the vehicle name is missing.", vbCritical)
                Me.edtHandling.Focus()
            ElseIf (Me.edtHandlingAux.Text.Length > 0) AndAlso (Me.edtHandlingAux.Text.ToLower.IndexOf(sCurrentCarName.ToLower) = -1) Then
                MsgBox("Your second handling line seems to be wrong, the vehicle name is missing.", vbCritical)
                Me.edtHandlingAux.Focus()
            Else
                ' Files left in "tmp result" by an earlier run for this model are removed, so only
                ' this run's model files and originals are packaged and listed.
                File.Delete(".\tmp result\content\" & sModelName & ".wft")
                File.Delete(".\tmp result\content\" & sModelName & ".wtd")
                File.Delete(".\tmp result\content\backup\" & sModelName & ".wft")
                File.Delete(".\tmp result\content\backup\" & sModelName & ".wtd")

                'Copy model files
                For Each sFile As String In listModdedModels.Items()
                    ' The extension test is case-sensitive, and files with any other extension are
                    ' ignored. All files with the same extension copy to one target, so the last
                    ' one in the list wins.
                    If Path.GetExtension(sFile) = ".wtd" Then
                        File.Copy(sFile, ".\tmp result\content\" & sModelName & ".wtd", True)
                        iCopied += 1
                    ElseIf Path.GetExtension(sFile) = ".wft" Then
                        File.Copy(sFile, ".\tmp result\content\" & sModelName & ".wft", True)
                        iCopied += 1
                    End If
                Next
                ' iCopied counts only .wft and .wtd copies, so a list made up of other files stops
                ' here.
                If (iCopied = 0) Then
                    MsgBox("None of the vehicle files are correct for copy (.wft or .wtd).", vbExclamation)
                    Me.listModdedModels.Focus()
                Else
                    Dim sr As StreamReader
                    Dim handlingLine1ToFind As String = ""
                    Dim handlingLine2ToFind As String = ""
                    Dim vehiclesLine As String = ""
                    Dim carcolsLine As String = ""

                    ' This folder choice mirrors sBasePath, so the originals come from the same
                    ' episode the package targets.
                    Dim sBaseFolder As String = mainDir
                    If (rbTBoGT.Checked) Then
                        sBaseFolder = tbogtDir
                    ElseIf (rbTLaD.Checked) Then
                        sBaseFolder = tladDir
                    End If

                    ' The original lines are looked up only while the backup files loaded without
                    ' error. Otherwise they stay "" and the restore section leaves out the data
                    ' files.
                    If (bShowVehLoadError) Then
                        'Find original handling line
                        sr = New StreamReader(sBaseFolder & "handling.dat")
                        Dim sLine As String = ""
                        Dim sNamePart As String
                        Do While (sr.EndOfStream = False)
                            sLine = sr.ReadLine()

                            ' The first handling line must be longer than the display name and
                            ' start with it, compared without case.
                            If (sLine.Length > sCurrentCarName.Length) AndAlso (sLine.Substring(0, sCurrentCarName.Length).ToLower = sCurrentCarName.ToLower) Then
                                handlingLine1ToFind = sLine
                                Exit Do
                            End If
                        Loop

                        ' The line right after the first match is skipped before the search for
                        ' the second line starts.
                        If (sr.EndOfStream = False) Then
                            'Skip the line after handling line 1
                            sr.ReadLine()
                        End If

                        Do While (sr.EndOfStream = False)
                            sLine = sr.ReadLine()

                            ' The second line starts with one marker character, and the display
                            ' name must appear within the next name-length+10 characters once the
                            ' text is trimmed. Example: for "def", the line "^  def 1.0 ..."
                            ' (longer than 13) gives "def 1.0 ...", which is cut to "def" and
                            ' matches.
                            If (sLine.Length > sCurrentCarName.Length + 10) Then
                                handlingID = sLine.Substring(0, 1)
                                sNamePart = sLine.Substring(1, sCurrentCarName.Length + 10).Trim()

                                If (sNamePart.Length >= sCurrentCarName.Length) Then
                                    sNamePart = sNamePart.Substring(0, sCurrentCarName.Length)
                                End If
                                If (sNamePart.ToLower = sCurrentCarName.ToLower) Then
                                    handlingLine2ToFind = sLine
                                    Exit Do
                                End If
                            End If
                        Loop

                        ' Each reader is closed before the next file is opened with the same
                        ' variable.
                        sr.Close()
                        sr.Dispose()

                        'Find original vehicles line
                        sr = New StreamReader(sBaseFolder & "vehicles.ide")
                        sLine = ""
                        Do While (sr.EndOfStream = False)
                            sLine = sr.ReadLine()

                            ' The first line that starts with the model name is taken. A line
                            ' starting with a longer name that contains it, such as "abcd" for
                            ' "abc", also matches if it comes first.
                            If (sLine.Length > sModelName.Length) AndAlso (sLine.Substring(0, sModelName.Length).ToLower = sModelName.ToLower) Then
                                vehiclesLine = sLine
                                Exit Do
                            End If
                        Loop

                        sr.Close()
                        sr.Dispose()

                        'Find original carcols line
                        sr = New StreamReader(sBaseFolder & "carcols.dat")
                        sLine = ""
                        Do While (sr.EndOfStream = False)
                            sLine = sr.ReadLine()

                            If (sLine.Length > sModelName.Length) AndAlso (sLine.Substring(0, sModelName.Length).ToLower = sModelName.ToLower) Then
                                carcolsLine = sLine
                                Exit Do
                            End If
                        Loop

                        sr.Close()
                        sr.Dispose()
                    End If

                    'Backup Original Files
                    If (File.Exists(sBaseFolder & sModelName & ".wft")) Then
                        File.Copy(sBaseFolder & sModelName & ".wft", ".\tmp result\content\backup\" & sModelName & ".wft", True)
                    End If
                    If (File.Exists(sBaseFolder & sModelName & ".wtd")) Then
                        File.Copy(sBaseFolder & sModelName & ".wtd", ".\tmp result\content\backup\" & sModelName & ".wtd", True)
                    End If

                    'Create and write assembly.xml
                    Dim sw As New StreamWriter(".\tmp result\assembly.xml")
                    Dim lEFLCLines As New List(Of String)
                    sw.WriteLine("<?xml version=""1.0"" encoding=""UTF-8""?>")
                    sw.WriteLine("<package version=""1.0"">")
                    sw.WriteLine("<metadata>")
                    ' SecurityElement.Escape replaces XML special characters so that user text
                    ' cannot break the markup.
                    sw.WriteLine("<name>" & Security.SecurityElement.Escape(Me.edtName.Text) & "</name>")
                    sw.WriteLine("<author>" & Security.SecurityElement.Escape(Me.cbAuthor.Text.Trim) & "</author>")
                    ' A main package targets both IV and EFLC. Episode packages target only EFLC.
                    If (Me.rbMain.Checked) Then
                        sw.WriteLine("<target> <game>IV</game> <game>EFLC</game> </target>")
                    Else
                        sw.WriteLine("<target> <game>EFLC</game> </target>")
                    End If
                    sw.WriteLine("<description>modsblog.example ______________________________ youtube.com/user/ExampleModder _________________________</description>")
                    sw.WriteLine("<largeDescription displayName=""More mods..."">")
                    sw.WriteLine("<![CDATA[For more mods, updates and news visit                        www.youtube.com/user/ExampleModder]]>")
                    sw.WriteLine("</largeDescription>")
                    sw.WriteLine("</metadata>")

                    ' The opening tags are written directly, not through writeXMLLine, because the
                    ' two blocks differ only in gameID.
                    If (Me.rbMain.Checked) Then
                        sw.WriteLine("<content gameID=""IV"" name=""Install - Replaces: " & sModelName & """ description="""">")
                    End If
                    lEFLCLines.Add("<content gameID=""EFLC"" name=""Install - Replaces: " & sModelName & """ description="""">")
                    Me.writeXMLLine(sw, lEFLCLines, "<archive:open path=""" & sBasePath & "\pc\models\cdimages\vehicles.img"" createIfNotExist=""False"" type=""IMG3"">")
                    ' This checks the folder on disk, where only this run's model files are left.
                    If (File.Exists(".\tmp result\content\" & sModelName & ".wft")) Then
                        Me.writeXMLLine(sw, lEFLCLines, "<add source=""content\" & sModelName & ".wft"">" & sModelName & ".wft</add>")
                    End If
                    If (File.Exists(".\tmp result\content\" & sModelName & ".wtd")) Then
                        Me.writeXMLLine(sw, lEFLCLines, "<add source=""content\" & sModelName & ".wtd"">" & sModelName & ".wtd</add>")
                    End If
                    Me.writeXMLLine(sw, lEFLCLines, "</archive:open>")

                    ' These flags record which data files the install touches, so that the restore
                    ' section writes back only those.
                    Dim install_addHandlingLine As Boolean = False
                    Dim install_addHandlingLine2 As Boolean = False
                    Dim install_addVehicles As Boolean = False
                    Dim install_addCarcols As Boolean = False

                    Dim aTextLines As New List(Of String)
                    If (Me.edtHandling.Text.Trim.Length > 0) Then
                        'Install new handling
                        install_addHandlingLine = True

                        ' On install, the handling.dat line that starts with the display name is
                        ' replaced with the edited line.
                        aTextLines.Add("<replace line=""" & sCurrentCarName & """ condition=""StartWith"">" & Security.SecurityElement.Escape(Me.edtHandling.Text.Trim) & "</replace>")
                    End If
                    If (Me.edtHandlingAux.Text.Trim.Length > 0) Then
                        install_addHandlingLine2 = True

                        ' The second handling line is inserted before a line starting with "^".
                        aTextLines.Add("<insert where=""Before"" line=""^"" condition=""StartWith"">" & Security.SecurityElement.Escape(Me.edtHandlingAux.Text.Trim) & "</insert>")
                    End If
                    If (aTextLines.Count > 0) Then
                        'If We have something to install to handling.dat...
                        Me.writeXMLLine(sw, lEFLCLines, "<text:open path=""" & sBasePath & "\common\data\handling.dat"" createIfNotExist=""True"">")
                        For Each sTextLine As String In aTextLines
                            Me.writeXMLLine(sw, lEFLCLines, sTextLine)
                        Next
                        Me.writeXMLLine(sw, lEFLCLines, "</text:open>")
                    End If

                    'Install new data
                    aTextLines.Clear()
                    If (Me.edtVehicles.Text.Trim.Length > 0) Then
                        install_addVehicles = True

                        Me.writeXMLLine(sw, lEFLCLines, "<text:open path=""" & sBasePath & "\common\data\vehicles.ide"" createIfNotExist=""True"">")

                        Me.writeXMLLine(sw, lEFLCLines, "<replace line=""" & sModelName & """ condition=""StartWith"">" & Security.SecurityElement.Escape(Me.edtVehicles.Text.Trim) & "</replace>")


                        Me.writeXMLLine(sw, lEFLCLines, "</text:open>")
                    End If
                    If (Me.edtCarcols.Text.Trim.Length > 0) Then
                        install_addCarcols = True

                        Me.writeXMLLine(sw, lEFLCLines, "<text:open path=""" & sBasePath & "\common\data\carcols.dat"" createIfNotExist=""True"">")

                        Me.writeXMLLine(sw, lEFLCLines, "<replace line=""" & sModelName & """ condition=""StartWith"">" & Security.SecurityElement.Escape(Me.edtCarcols.Text.Trim) & "</replace>")

                        Me.writeXMLLine(sw, lEFLCLines, "</text:open>")
                    End If

                    'Close install section
                    Me.writeXMLLine(sw, lEFLCLines, "</content>")

                    'Restore Code
                    Me.writeXMLLine(sw, lEFLCLines, "")
                    If (Me.rbMain.Checked) Then
                        sw.WriteLine("<content gameID=""IV"" name=""Restore"" description="""">")
                    End If
                    lEFLCLines.Add("<content gameID=""EFLC"" name=""Restore"" description="""">")

                    Me.writeXMLLine(sw, lEFLCLines, "<archive:open path=""" & sBasePath & "\pc\models\cdimages\vehicles.img"" createIfNotExist=""False"" type=""IMG3"">")
                    If (File.Exists(".\tmp result\content\backup\" & sModelName & ".wft")) Then
                        Me.writeXMLLine(sw, lEFLCLines, "<add source=""content\backup\" & sModelName & ".wft"">" & sModelName & ".wft</add>")
                    End If
                    If (File.Exists(".\tmp result\content\backup\" & sModelName & ".wtd")) Then
                        Me.writeXMLLine(sw, lEFLCLines, "<add source=""content\backup\" & sModelName & ".wtd"">" & sModelName & ".wtd</add>")
                    End If
                    Me.writeXMLLine(sw, lEFLCLines, "</archive:open>")

                    ' A restore entry is written only when the install changed that line and the
                    ' original was found. If the lookup was skipped or failed, that file is left
                    ' as installed.
                    If (install_addHandlingLine) AndAlso (handlingLine1ToFind.Trim.Length > 0) Then
                        'Restore original handling
                        aTextLines.Add("<replace line=""" & sCurrentCarName & """ condition=""StartWith"">" & Security.SecurityElement.Escape(handlingLine1ToFind) & "</replace>")
                    End If
                    If (install_addHandlingLine2) AndAlso (handlingLine2ToFind.Trim.Length > 0) Then
                        aTextLines.Add("<insert where=""Before"" line=""^"" condition=""StartWith"">" & Security.SecurityElement.Escape(handlingLine2ToFind) & "</insert>")
                    End If

                    If (aTextLines.Count > 0) Then
                        Me.writeXMLLine(sw, lEFLCLines, "<text:open path=""" & sBasePath & "\common\data\handling.dat"" createIfNotExist=""True"">")
                        For Each sTextLine As String In aTextLines
                            Me.writeXMLLine(sw, lEFLCLines, sTextLine)
                        Next
                        Me.writeXMLLine(sw, lEFLCLines, "</text:open>")
                    End If

                    If (install_addVehicles) AndAlso (vehiclesLine <> "") Then
                        Me.writeXMLLine(sw, lEFLCLines, "<text:open path=""" & sBasePath & "\common\data\vehicles.ide"" createIfNotExist=""True"">")

                        Me.writeXMLLine(sw, lEFLCLines, "<replace line=""" & sModelName & """ condition=""StartWith"">" & Security.SecurityElement.Escape(vehiclesLine) & "</replace>")

                        Me.writeXMLLine(sw, lEFLCLines, "</text:open>")
                    End If
                    If (install_addCarcols) AndAlso (carcolsLine <> "") Then
                        Me.writeXMLLine(sw, lEFLCLines, "<text:open path=""" & sBasePath & "\common\data\carcols.dat"" createIfNotExist=""True"">")

                        Me.writeXMLLine(sw, lEFLCLines, "<replace line=""" & sModelName & """ condition=""StartWith"">" & Security.SecurityElement.Escape(carcolsLine) & "</replace>")

                        Me.writeXMLLine(sw, lEFLCLines, "</text:open>")
                    End If

                    'Close restore section
                    Me.writeXMLLine(sw, lEFLCLines, "</content>")


                    ' lEFLCLines always holds at least the EFLC content tags, so the blank
                    ' separator is always written before the buffered block.
                    If (lEFLCLines.Count > 0) Then
                        sw.WriteLine("")
                    End If
                    For Each sEFLCLine As String In lEFLCLines
                        sw.WriteLine(sEFLCLine)
                    Next

                    sw.WriteLine("</package>")
                    sw.Close()
                    sw.Dispose()

                    Try
                        ' An old Result.oiv is deleted first so that it is not packed into the new
                        ' archive.
                        If (File.Exists(".\tmp result\Result.oiv")) Then
                            File.Delete(".\tmp result\Result.oiv")
                        End If
                        If (File.Exists(".\tmp result.oiv")) Then
                            File.Delete(".\tmp result.oiv")
                        End If

                        ' The archive is created beside the folder, not inside it, and is then
                        ' copied in as Result.oiv.
                        ZipFile.CreateFromDirectory(".\tmp result", ".\tmp result.oiv")
                        If (File.Exists(".\tmp result.oiv")) Then
                            File.Copy(".\tmp result.oiv", ".\tmp result\Result.oiv", True)

                            File.Delete(".\tmp result.oiv")

                            MsgBox("Files generated at tmp result folder.", vbInformation)
                        Else
                            ' Throwing here sends control to the shared fallback message below.
                            Throw New Exception("")
                        End If
                    Catch ex As Exception
                        ' Any failure in zipping, copying or deleting ends here. The unzipped
                        ' folder contents are still complete.
                        MsgBox("Files generated at tmp result folder. Unable to create the final file, you need to do it manually using WinZip or similar", vbInformation)
                    End Try

                    Dim episodeName As String = "Main"
                    If (rbTBoGT.Checked) Then
                        episodeName = "TBoGT"
                    ElseIf (rbTLaD.Checked) Then
                        episodeName = "TLaD"
                    End If

                    ' Example: "Pack   -   Author: X   -   Replacing: def   [TLaD]". The Contains
                    ' check keeps identical entries from being stored twice.
                    Dim modName As String = Me.edtName.Text & "   -   Author: " & Me.cbAuthor.Text.Trim & "   -   Replacing: " & sCurrentCarName & "   [" & episodeName & "]"
                    If (My.Settings.ModsHistory.Contains(modName) = False) Then
                        My.Settings.ModsHistory.Add(modName)
                        My.Settings.Save()
                    End If

                    Dim p As New Process()
                    Dim startInfo As New ProcessStartInfo
                    ' The path is quoted because it contains a space.
                    startInfo.Arguments = """" & ".\tmp result" & """"
                    startInfo.FileName = "explorer.exe"
                    p.StartInfo = startInfo
                    p.Start()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds the line to the EFLC buffer every time, and also writes it to the file at once when
    ''' main is checked. This keeps the IV and EFLC blocks identical apart from their opening tags.
    ''' </summary>
    Private Sub writeXMLLine(ByRef sXML As StreamWriter, ByRef sEFLCLines As List(Of String), ByVal sLine As String)
        If (Me.rbMain.Checked) Then
            sXML.WriteLine(sLine)
        End If
        sEFLCLines.Add(sLine)
    End Sub

    Private Sub listModdedModels_MouseClick(sender As Object, e As MouseEventArgs) Handles listModdedModels.MouseClick
        Me.selectModelFiles()
    End Sub

    ''' <summary>
    ''' Runs on both a click and focus entry, so any focus moved to the list reopens the dialog.
    ''' </summary>
    Private Sub selectModelFiles()
        ' FileName is cleared so that a cancelled dialog leaves it empty and the current list
        ' stays as it is.
        Me.OpenFileDialog1.FileName = ""
        Me.OpenFileDialog1.ShowDialog()

        If (Me.OpenFileDialog1.FileName <> "") Then
            ' A new selection replaces the whole list instead of adding to it.
            Me.listModdedModels.Items.Clear()
            Me.listModdedModels.Items.AddRange(Me.OpenFileDialog1.FileNames)
        End If
    End Sub

    ''' <summary>
    ''' The name is saved every time the box loses focus, and FormMain_Load restores it.
    ''' </summary>
    Private Sub edtName_Leave(sender As Object, e As EventArgs) Handles edtName.Leave
        My.Settings.LastName = Me.edtName.Text
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' CheckedChanged also fires when a button is cleared, so each of these handlers can also run
    ''' when another episode is chosen.
    ''' </summary>
    Private Sub rbTLaD_CheckedChanged(sender As Object, e As EventArgs) Handles rbTLaD.CheckedChanged
        Me.loadCarList(tladDir)
    End Sub

    Private Sub rbMain_CheckedChanged(sender As Object, e As EventArgs) Handles rbMain.CheckedChanged
        Me.loadCarList(mainDir)
    End Sub

    Private Sub rbTBoGT_CheckedChanged(sender As Object, e As EventArgs) Handles rbTBoGT.CheckedChanged
        Me.loadCarList(tbogtDir)
    End Sub

    ''' <summary>
    ''' Opens the default FormHistory instance without blocking this form.
    ''' </summary>
    Private Sub btHistoric_Click(sender As Object, e As EventArgs) Handles btHistoric.Click
        FormHistory.Show()
    End Sub

    Private Sub FormMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The saved name and author are restored first, then the vehicle list is loaded from the
        ' main folder.
        Me.edtName.Text = My.Settings.LastName

        'Load Authors
        Me.cbAuthor.Items.Clear()
        For Each sTmp As String In My.Settings.AuthorList
            ' IndexOf skips duplicate names stored in AuthorList.
            If (Me.cbAuthor.Items.IndexOf(sTmp) = -1) Then
                Me.cbAuthor.Items.Add(sTmp)
            End If
        Next
        ' LastAuthor is saved untrimmed, so it may differ from the trimmed names in the list.
        Me.cbAuthor.Text = My.Settings.LastAuthor

        Me.loadCarList(mainDir)
    End Sub

    Private Sub cbAuthor_Leave(sender As Object, e As EventArgs) Handles cbAuthor.Leave
        ' Saves the raw combo text, including an author that was never added to AuthorList.
        My.Settings.LastAuthor = Me.cbAuthor.Text
        My.Settings.Save()
    End Sub

    Private Sub listModdedModels_Enter(sender As Object, e As EventArgs) Handles listModdedModels.Enter
        selectModelFiles()
    End Sub

    ''' <summary>
    ''' Starts a process with the string as FileName, so the shell decides what opens it.
    ''' </summary>
    Private Sub openPage(ByVal sPage As String)
        Dim p As New Process()
        Dim startInfo As New ProcessStartInfo
        startInfo.FileName = sPage
        p.StartInfo = startInfo
        p.Start()
    End Sub

    ''' <summary>
    ''' This handler and Panel2_MouseClick open the same page.
    ''' </summary>
    Private Sub LinkLabel1_MouseClick(sender As Object, e As MouseEventArgs) Handles LinkLabel1.MouseClick
        Me.openPage("www.facebook.com/ExampleModderPage")
    End Sub

    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Me.openPage("www.youtube.com/user/ExampleModder")
    End Sub

    Private Sub LinkLabel3_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        Me.openPage("www.modsblog.example")
    End Sub

    Private Sub Panel2_MouseClick(sender As Object, e As MouseEventArgs) Handles Panel2.MouseClick
        Me.openPage("www.facebook.com/ExampleModderPage")
    End Sub
End Class

' Every test shares the one registry that MONO_REGISTRY_PATH points at, so they stay in one class,
' which xunit runs one test at a time.
Public Class MettreAJourTests

    Private Const CleCF18 As String = "SOFTWARE\Panasonic\Display Rotation Tool\V4.00L10E"
    Private Const CleCF19 As String = "SOFTWARE\Panasonic\DispRot"

    ' Seeds the PC's maker and model, or removes their key when the maker is Nothing, and both
    ' rotation tool keys with 1, 1, 1.
    Private Shared Sub Preparer(fabricant As String, modele As String)
        ' Passing False lets the delete succeed when the key is absent, and deleting first keeps a
        ' maker key from an earlier test out of the Nothing case.
        Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\Hardware Structure", False)
        If fabricant IsNot Nothing Then
            Using cle = Registry.LocalMachine.CreateSubKey("SOFTWARE\Hardware Structure")
                cle.SetValue("Manufacturer", fabricant)
                cle.SetValue("Model", modele)
            End Using
        End If
        ' Both keys start at 1 1 1, so a test can show that only the key matching the model
        ' changes.
        For Each chemin In {CleCF18, CleCF19}
            Using cle = Registry.LocalMachine.CreateSubKey(chemin)
                For Each nom In {"ButtonAngle", "NoteMode", "TabletMode"}
                    cle.SetValue(nom, 1)
                Next
            End Using
        Next
    End Sub

    Private Shared Function Valeurs(chemin As String) As String
        ' OpenSubKey returns Nothing for a missing key, so Preparer must run first; seeded values
        ' come back as "1 1 1".
        Using cle = Registry.LocalMachine.OpenSubKey(chemin)
            Return String.Format("{0} {1} {2}", cle.GetValue("ButtonAngle"), cle.GetValue("NoteMode"), cle.GetValue("TabletMode"))
        End Using
    End Function

    Private Shared Sub Cliquer(fenetre As Form, bouton As String)
        ' Passing True to Find searches nested containers too, and index 0 throws if no control
        ' has that name.
        CType(fenetre.Controls.Find(bouton, True)(0), Button).PerformClick()
    End Sub

    Private Shared Function Informations(fenetre As Form) As String
        Return fenetre.Controls.Find("TextBoxInfos", True)(0).Text
    End Function

    ' The text that OK shows on a CF-18 or CF-19 whose three values were the given ones.
    Private Shared Function Trace(modele As String, chemin As String, ParamArray avant As String()) As String
        ' Every line ends with vbCrLf, the last one included, and the after values are always 5,
        ' 0, 2. With 1, 1, 1 the text has three before/after pairs, such as "Avant la modif,
        ' NoteMode = 1" followed by "Apres la modif, NoteMode = 0".
        Dim texte = "Le Fabricant est Panasonic et le modele PC est : " & modele & vbCrLf & "La cle est : " & chemin & vbCrLf
        Dim noms = {"ButtonAngle", "NoteMode", "TabletMode"}
        Dim apres = {"5", "0", "2"}
        For i = 0 To 2
            texte &= "Avant la modif, " & noms(i) & " = " & avant(i) & vbCrLf & "Apres la modif, " & noms(i) & " = " & apres(i) & vbCrLf
        Next
        Return texte & "L'operation est finie, quitter l'application." & vbCrLf
    End Function

    <Fact>
    Public Sub LeProgrammeOuvreSaFenetre()
        Dim exe = GetType(MettreAJour).Assembly.Location
        ' The built assembly runs under mono as its own process, so the check sees a real
        ' top-level window rather than a form made in the test.
        Using programme = Process.Start(New ProcessStartInfo("mono", """" & exe & """") With {.UseShellExecute = False})
            ' After five seconds, a process that has already exited counts as a failure to start.
            Threading.Thread.Sleep(5000)
            Dim encore = Not programme.HasExited
            Dim fenetres = ""
            ' xwininfo -root -tree prints each window's title in quotes followed by a colon, and
            ' reading it as UTF8 keeps the accented title comparable.
            Using liste = Process.Start(New ProcessStartInfo("xwininfo", "-root -tree") With {
                .UseShellExecute = False, .RedirectStandardOutput = True, .StandardOutputEncoding = Text.Encoding.UTF8})
                fenetres = liste.StandardOutput.ReadToEnd()
            End Using
            ' The program is killed before the asserts, so a failing assert does not leave it
            ' running.
            If encore Then programme.Kill()
            Assert.True(encore)
            Assert.Contains("""Mise à jour : Rotation Ecran"":", fenetres)
        End Using
    End Sub

    <Theory>
    <InlineData("CF-18", CleCF18)>
    <InlineData("CF-19", CleCF19)>
    Public Sub OKMetAJourLaCleDuModele(modele As String, chemin As String)
        Preparer("Panasonic", modele)
        Using fenetre As New MettreAJour()
            fenetre.Show()
            Cliquer(fenetre, "ButtonOK")
            Assert.Equal(Trace(modele, chemin, "1", "1", "1"), Informations(fenetre))
            Assert.Equal("5 0 2", Valeurs(chemin))
            ' A second click replaces the text, and shows what the first one wrote as before.
            Cliquer(fenetre, "ButtonOK")
            Assert.Equal(Trace(modele, chemin, "5", "0", "2"), Informations(fenetre))
        End Using
        ' The key of the other model must still hold its seeded values.
        Assert.Equal("1 1 1", Valeurs(If(modele = "CF-18", CleCF19, CleCF18)))
    End Sub

    ''' <summary>
    ''' A "|" in the expected text stands for vbCrLf. An empty string means OK shows no text at all,
    ''' and the upper-case maker is treated as unknown, so the maker test is case-sensitive.
    ''' </summary>
    <Theory>
    <InlineData("Panasonic", "CF-30", "Le Fabricant est Panasonic et le modele PC est inconnu : CF-30|L'operation est n'est pas prevue, quitter l'application.|")>
    <InlineData("Dell", "Latitude D520", "Le Fabricant est Dell et le modele : Latitude D520|Pas de modification pour ce modele de PC, quitter l'application.|")>
    <InlineData("Dell", "Latitude E6400", "")>
    <InlineData("PANASONIC", "CF-18", "Le Fabricant est inconnu PANASONIC et le modele PC aussi : CF-18|Pas de modification pour ce modele de PC, quitter l'application.|")>
    <InlineData(Nothing, Nothing, "Le Fabricant est inconnu  et le modele PC aussi : |Pas de modification pour ce modele de PC, quitter l'application.|")>
    Public Sub OKNeModifieRienSurUnAutrePC(fabricant As String, modele As String, attendu As String)
        Preparer(fabricant, modele)
        Using fenetre As New MettreAJour()
            fenetre.Show()
            Cliquer(fenetre, "ButtonOK")
            Assert.Equal(attendu.Replace("|", vbCrLf), Informations(fenetre))
        End Using
        ' None of these cases may touch either rotation key.
        Assert.Equal("1 1 1", Valeurs(CleCF18))
        Assert.Equal("1 1 1", Valeurs(CleCF19))
    End Sub

    <Fact>
    Public Sub QuitterFermeLaFenetre()
        ' There is no Using block, because the click itself is expected to dispose the form.
        Dim fenetre As New MettreAJour()
        fenetre.Show()
        Cliquer(fenetre, "BoutonQuitter")
        Assert.True(fenetre.IsDisposed)
    End Sub

    <Fact>
    Public Sub LitLaVersionDeDotNet2()
        ' The v2.0 value under the policy key is what both the method and the property are
        ' expected to return.
        Using cle = Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\.NETFramework\policy")
            cle.SetValue("v2.0", "50727")
        End Using
        Dim fenetre As New MettreAJour()
        Assert.Equal("50727", fenetre.GetKeyFromRegistryDotNetInstall())
        Assert.Equal("50727", fenetre.LInstallDotNet2)
    End Sub

End Class

''' <summary>
''' A form that identifies the PC from its manufacturer and model under HKLM, and for two recognised
''' models of one manufacturer rewrites three values under a model-specific key. It then shows a
''' French trace of what it did in TextBoxInfos. The OK click reads the manufacturer and then the
''' model, picks a branch by exact, case-sensitive string match, and appends the chosen routine's
''' before/after report to the text. The registry helpers share the public fields as side outputs.
''' </summary>
Public Class MettreAJour

    ''' <summary>
    ''' Set on each OK click from the Model value, or to an empty string when the hardware key is
    ''' absent.
    ''' </summary>
    Public LeModelPC As String = ""
    Public LeManufacturerPC As String = ""
    ''' <summary>
    ''' Filled only by GetKeyFromRegistryDotNetInstall.
    ''' </summary>
    Public LInstallDotNet2 As String = ""

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Dim ma_liste As String = ""

        ' If the Manufacturer or Model value is missing, GetValue yields Nothing. VB string "="
        ' treats Nothing as "", so such a PC falls to the unknown-manufacturer branch rather than
        ' failing.
        LeManufacturerPC = GetKeyFromRegistryManufacturerPC()
        LeModelPC = GetKeyFromRegistryModelPC()

        ' Each branch builds the whole message in ma_liste. Only the two matched models of this
        ' manufacturer touch the registry. For example, "CF-19" uses the second key path, and any
        ' other model gets the "not planned" text.
        If LeManufacturerPC = "Panasonic" Then
            If LeModelPC = "CF-18" Then
                ma_liste += "Le Fabricant est " & LeManufacturerPC & " et le modele PC est : " & LeModelPC & vbCr & vbLf
                ma_liste &= GetKeyFromRegistryCF18()
                ma_liste += "L'operation est finie, quitter l'application." & vbCr & vbLf
            ElseIf LeModelPC = "CF-19" Then
                ma_liste += "Le Fabricant est " & LeManufacturerPC & " et le modele PC est : " & LeModelPC & vbCr & vbLf
                ma_liste &= GetKeyFromRegistryCF19()
                ma_liste += "L'operation est finie, quitter l'application." & vbCr & vbLf
            Else
                ma_liste += "Le Fabricant est " & LeManufacturerPC & " et le modele PC est inconnu : " & LeModelPC & vbCr & vbLf
                ma_liste += "L'operation est n'est pas prevue, quitter l'application." & vbCr & vbLf
            End If
        ElseIf LeManufacturerPC = "Dell" Then
            ' Only this exact model string writes text. Any other model of this manufacturer
            ' matches no inner branch, so the text box ends up empty.
            If LeModelPC = "Latitude D520" Then
                ma_liste += "Le Fabricant est " & LeManufacturerPC & " et le modele : " & LeModelPC & vbCr & vbLf
                ma_liste += "Pas de modification pour ce modele de PC, quitter l'application." & vbCr & vbLf
            End If
        Else
            ma_liste += "Le Fabricant est inconnu " & LeManufacturerPC & " et le modele PC aussi : " & LeModelPC & vbCr & vbLf
            ma_liste += "Pas de modification pour ce modele de PC, quitter l'application." & vbCr & vbLf
        End If

        ' The text box is overwritten, not appended, so each click shows only the latest run.
        Me.TextBoxInfos.Text = ma_liste

    End Sub


    Private Sub MettreAJour_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Sets ButtonAngle to 5, NoteMode to 0 and TabletMode to 2, reading each value before and
    ''' after the write so the trace shows both. Returns the trace text for the caller to append.
    ''' </summary>
    Public Function GetKeyFromRegistryCF18()
        Dim LValeurCle1 As Microsoft.Win32.RegistryKey
        Dim LNouvelleValeur1 As String
        Dim LNouvelleValeur2 As String
        Dim LNouvelleValeur3 As String
        Dim LAncienneValeur1 As String
        Dim LAncienneValeur2 As String
        Dim LAncienneValeur3 As String
        Dim DescriptionTrace As String = "GetKeyFromRegistryCF18 :" & vbCr & vbLf

        Dim strCle1 As String = "SOFTWARE\Panasonic\Display Rotation Tool\V4.00L10E"

        ' The second argument opens the key writable, which the SetValue calls below need. The key
        ' must already exist under HKLM.
        LValeurCle1 = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(strCle1, True)

        DescriptionTrace = "La cle est : " & strCle1 & vbCr & vbLf

        LAncienneValeur1 = LValeurCle1.GetValue("ButtonAngle")
        DescriptionTrace += "Avant la modif, ButtonAngle = " & LAncienneValeur1 & vbCr & vbLf

        ' An Integer argument is stored as a DWORD value. Reading it back converts it to a string
        ' such as "5" for the trace.
        LValeurCle1.SetValue("ButtonAngle", 5)

        LNouvelleValeur1 = LValeurCle1.GetValue("ButtonAngle")
        DescriptionTrace += "Apres la modif, ButtonAngle = " & LNouvelleValeur1 & vbCr & vbLf

        LAncienneValeur2 = LValeurCle1.GetValue("NoteMode")
        DescriptionTrace += "Avant la modif, NoteMode = " & LAncienneValeur2 & vbCr & vbLf

        LValeurCle1.SetValue("NoteMode", 0)

        LNouvelleValeur2 = LValeurCle1.GetValue("NoteMode")
        DescriptionTrace += "Apres la modif, NoteMode = " & LNouvelleValeur2 & vbCr & vbLf

        LAncienneValeur3 = LValeurCle1.GetValue("TabletMode")
        DescriptionTrace += "Avant la modif, TabletMode = " & LAncienneValeur3 & vbCr & vbLf

        LValeurCle1.SetValue("TabletMode", 2)

        LNouvelleValeur3 = LValeurCle1.GetValue("TabletMode")
        DescriptionTrace += "Apres la modif, TabletMode = " & LNouvelleValeur3 & vbCr & vbLf

        ' Closing releases the handle and flushes the writes made through it.
        LValeurCle1.Close()     ' Fermeture de la cle

        Return DescriptionTrace
    End Function
    '======================================================= CF-19

    Public Function GetKeyFromRegistryCF19()
        Dim LValeurCle1 As Microsoft.Win32.RegistryKey
        Dim LNouvelleValeur1 As String
        Dim LNouvelleValeur2 As String
        Dim LNouvelleValeur3 As String
        Dim LAncienneValeur1 As String
        Dim LAncienneValeur2 As String
        Dim LAncienneValeur3 As String
        Dim DescriptionTrace As String = "GetKeyFromRegistryCF19 :" & vbCr & vbLf

        ' Same three writes and trace as the routine above; only this key path differs.
        Dim strCle1 As String = "SOFTWARE\Panasonic\DispRot"

        LValeurCle1 = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(strCle1, True)

        DescriptionTrace = "La cle est : " & strCle1 & vbCr & vbLf

        LAncienneValeur1 = LValeurCle1.GetValue("ButtonAngle")
        DescriptionTrace += "Avant la modif, ButtonAngle = " & LAncienneValeur1 & vbCr & vbLf

        LValeurCle1.SetValue("ButtonAngle", 5)

        LNouvelleValeur1 = LValeurCle1.GetValue("ButtonAngle")
        DescriptionTrace += "Apres la modif, ButtonAngle = " & LNouvelleValeur1 & vbCr & vbLf

        LAncienneValeur2 = LValeurCle1.GetValue("NoteMode")
        DescriptionTrace += "Avant la modif, NoteMode = " & LAncienneValeur2 & vbCr & vbLf

        LValeurCle1.SetValue("NoteMode", 0)

        LNouvelleValeur2 = LValeurCle1.GetValue("NoteMode")
        DescriptionTrace += "Apres la modif, NoteMode = " & LNouvelleValeur2 & vbCr & vbLf

        LAncienneValeur3 = LValeurCle1.GetValue("TabletMode")
        DescriptionTrace += "Avant la modif, TabletMode = " & LAncienneValeur3 & vbCr & vbLf

        LValeurCle1.SetValue("TabletMode", 2)

        LNouvelleValeur3 = LValeurCle1.GetValue("TabletMode")
        DescriptionTrace += "Apres la modif, TabletMode = " & LNouvelleValeur3 & vbCr & vbLf

        LValeurCle1.Close()     ' Fermeture de la cle

        Return DescriptionTrace
    End Function


    '============================================================

    Public Function GetKeyFromRegistryModelPC()
        ' Returns the Model value of the hardware key, or "" when that key cannot be opened.
        Dim LValeurCle3 As Microsoft.Win32.RegistryKey
        Dim LValeurDepuisLaRegistry As String

        Dim strCle3 As String = "SOFTWARE\Hardware Structure"

        LValeurCle3 = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(strCle3, True)
        ' A missing key gives Nothing from OpenSubKey. Returning "" here lets the caller's
        ' comparisons simply fail to match.
        If LValeurCle3 Is Nothing Then Return ""     ' Pas de cle : PC inconnu

        LValeurDepuisLaRegistry = LValeurCle3.GetValue("Model")
        LValeurCle3.Close()     ' Fermeture de la cle
        Return LValeurDepuisLaRegistry
    End Function

    '============================================================

    Public Function GetKeyFromRegistryManufacturerPC()
        Dim LValeurCle3 As Microsoft.Win32.RegistryKey

        Dim strCle3 As String = "SOFTWARE\Hardware Structure"

        LValeurCle3 = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(strCle3, True)
        If LValeurCle3 Is Nothing Then Return ""     ' Pas de cle : PC inconnu

        ' Besides returning it, this also stores the value in the public field. The OK handler
        ' then assigns the same result again.
        LeManufacturerPC = LValeurCle3.GetValue("Manufacturer")
        LValeurCle3.Close()     ' Fermeture de la cle
        Return LeManufacturerPC
    End Function

    '============================================================

    Public Function GetKeyFromRegistryDotNetInstall()
        Dim LValeurCle4 As Microsoft.Win32.RegistryKey

        Dim strCle4 As String = "SOFTWARE\Microsoft\.NETFramework\policy"

        LValeurCle4 = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(strCle4, True)

        ' Reads the "v2.0" value of the framework policy key into the public field and returns it.
        ' A missing value leaves the field Nothing.
        LInstallDotNet2 = LValeurCle4.GetValue("v2.0")
        LValeurCle4.Close()     ' Fermeture de la cle
        Return LInstallDotNet2
    End Function

    '============================================================ Boutons du bas

    ' Bouton quitter l'application
    Private Sub BoutonQuitter_Click(sender As System.Object, e As System.EventArgs) Handles BoutonQuitter.Click
        ' Quitter l'application
        Dispose()
    End Sub

End Class

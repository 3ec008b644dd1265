' Relabels the fixed captions of the main, lock, start, settings and password-change windows in
' one of six languages, picked by the string code saved in My.Settings.Language. The single
' routine fetches each window from AppForms.FormHolder and then walks one If/ElseIf chain. Every
' matching branch writes the same 24 Text properties, so moving between any two supported codes
' overwrites every caption an earlier call set. No state is kept between calls beyond the
' controls' own Text, so the routine can run any number of times. Each window must be reachable
' through FormHolder before it runs.
Namespace The_Padlock
''' <summary>
''' A VB Module makes changelang implicitly Shared, so callers in The_Padlock can invoke it by bare
''' name without creating an instance.
''' </summary>
Module changelanguage
    ''' <summary>
    ''' Applies the saved language code in My.Settings.Language to the fixed captions of five windows.
    ''' Only Text properties change, so control sizes and positions stay as the designer left them.
    ''' Calling it again after Language changes re-labels the windows in place.
    ''' </summary>
    Sub changelang()
        ' The five locals are fetched once, before the language test, and every branch writes
        ' through them. Captions therefore land on exactly the instances FormHolder returns at
        ' this moment, and a window object created apart from the holder would keep its old text.
        Dim Form1 As MainForm = AppForms.FormHolder.MainForm
        Dim login As LockForm = AppForms.FormHolder.LockForm
        Dim pass As StartForm = AppForms.FormHolder.StartForm
        Dim settings As MainForm2 = AppForms.FormHolder.MainForm2
        Dim changepassword As PasswordChangeForm = AppForms.FormHolder.PasswordChangeForm
        ' The codes are compared as exact strings. German is stored as "ger", not "de", so any
        ' code written to Language must use that spelling. A value that matches no branch, including an
        ' empty one, changes nothing, and every caption keeps whatever text it last had.
        If My.Settings.Language = "pt" Then
            ' Each branch sets the same 24 captions: four on the main window, three on the lock
            ' window, six on the start window, the settings window title plus five of its
            ' controls, and five on the password-change window. A new translatable control must be
            ' added to all six branches, or switching languages would leave it showing the
            ' previous language.
            Form1.Label1.Text = "Arraste ficheiro/pasta para a area acima"
            Form1.Button2.Text = "Destrancar objeto selecionado"
            Form1.Button3.Text = "Opções"
            Form1.Button5.Text = "Suporte"
            login.PromptLabel.Text = "Palavra-passe"
            login.ExitButton.Text = "Cancelar"
            login.UnlockButton.Text = "Entrar"
            pass.Label1.Text = "Criar palavra-passe"
            pass.Button1.Text = "Criar"
            pass.Button2.Text = "Cancelar"
            pass.Label2.Text = "Palavra-passe"
            pass.Label3.Text = "Confirmar Palavra-passe"
            pass.Button3.Text = "Mudar idioma"
            ' settings.Text is the title bar of the MainForm2 window itself rather than the
            ' caption of a control on it.
            settings.Text = "Opções"
            changepassword.Label2.Text = "Palavra-passe actual"
            changepassword.Label1.Text = "Criar nova palavra-passe"
            changepassword.Label3.Text = "Nova palavra-passe"
            changepassword.Label4.Text = "Confirmar palavra-passe"
            changepassword.Button3.Text = "Mudar"
            ' HideCheckBox and IdleCheckBox only get their captions here. Their checked state is not
            ' touched by a language change.
            settings.HideCheckBox.Text = "Ocultar ficheiros/pastas"
            settings.IdleCheckBox.Text = "Fechar programa quando inativo"
            settings.UpdateButton.Text = "Procurar atualizações"
            settings.ChangePasswordButton.Text = "Mudar Palavra-passe"
            settings.LanguageLabel.Text = "Idioma"
        ElseIf My.Settings.Language = "en" Then
            ' Within a branch the assignment order differs from the Portuguese one but has no
            ' effect, because each line writes an independent property. Only the set of targets
            ' has to stay the same across branches.
            Form1.Label1.Text = "Drag and drop the folder/file to the area above"
            Form1.Button2.Text = "Unlock selected item"
            Form1.Button3.Text = "Settings"
            Form1.Button5.Text = "Support"
            login.PromptLabel.Text = "Password"
            login.ExitButton.Text = "Cancel"
            ' Example trace: with Language = "en", the first test against "pt" fails and this
            ' branch matches. UnlockButton then shows "Login", and no later ElseIf is evaluated.
            login.UnlockButton.Text = "Login"
            pass.Label1.Text = "Create password"
            pass.Label2.Text = "Password"
            pass.Label3.Text = "Confirm password"
            pass.Button1.Text = "Create"
            pass.Button2.Text = "Cancel"
            pass.Button3.Text = "Change language"
            settings.Text = "Settings"
            settings.ChangePasswordButton.Text = "Change password"
            changepassword.Label2.Text = "Current password"
            changepassword.Label1.Text = "Create new password"
            changepassword.Label3.Text = "New password"
            changepassword.Label4.Text = "Confirm password"
            changepassword.Button3.Text = "Change"
            settings.HideCheckBox.Text = "Hide files/folders"
            settings.IdleCheckBox.Text = "Close program when idle"
            settings.UpdateButton.Text = "Check for updates"
            settings.LanguageLabel.Text = "Language"
        ElseIf My.Settings.Language = "fr" Then
            ' Each ElseIf reads My.Settings.Language again. Because the six codes are distinct, at
            ' most one branch can match, so their order in the chain does not change the result.
            Form1.Label1.Text = "Faites glisser le fichier / dossier ici"
            Form1.Button2.Text = "Déverrouiller l'objet sélectionné"
            Form1.Button3.Text = "Options"
            Form1.Button5.Text = "Support"
            login.PromptLabel.Text = "Mot de passe"
            login.ExitButton.Text = "Annuler"
            login.UnlockButton.Text = "Login"
            pass.Label1.Text = "Créer mot de passe"
            pass.Button1.Text = "Créer"
            pass.Button2.Text = "Annuler"
            pass.Label2.Text = "Mot de passe"
            pass.Label3.Text = "Confirmation mot de passe"
            pass.Button3.Text = "changer de langue"
            settings.Text = "Options"
            settings.ChangePasswordButton.Text = "Changer le mot de passe"
            changepassword.Label2.Text = "Mot de passe actuel"
            changepassword.Label1.Text = "Créer nouveau mot de passe"
            changepassword.Label3.Text = "Nouveau mot de passe"
            changepassword.Label4.Text = "Confirmez le mot de passe"
            changepassword.Button3.Text = "Changer"
            settings.HideCheckBox.Text = "Masquer les fichiers / dossiers"
            settings.IdleCheckBox.Text = "Fermer le programme en cas d'inactivité"
            settings.UpdateButton.Text = "Vérifiez les mises à jour"
            settings.LanguageLabel.Text = "Langue"
        ElseIf My.Settings.Language = "es" Then
            ' Spanish shares several strings with Portuguese, such as "Cancelar" and "Entrar", but
            ' they are written separately in each branch, so either language can be edited without
            ' touching the other.
            Form1.Label1.Text = "Arrastre el archivo / carpeta aquí"
            Form1.Button2.Text = "Desbloquear el objeto seleccionado"
            Form1.Button3.Text = "Opciones"
            Form1.Button5.Text = "Soporte"
            login.PromptLabel.Text = "Contraseña"
            login.ExitButton.Text = "Cancelar"
            login.UnlockButton.Text = "Entrar"
            pass.Label1.Text = "Crear contraseña"
            pass.Button1.Text = "Crear"
            pass.Button2.Text = "Cancelar"
            pass.Label2.Text = "Contraseña"
            pass.Label3.Text = "Contraseña de confirmación"
            pass.Button3.Text = "Cambiar el idioma"
            settings.Text = "Opciones"
            settings.ChangePasswordButton.Text = "Cambiar la contraseña"
            changepassword.Label2.Text = "Contraseña actual"
            changepassword.Label1.Text = "Crear una nueva contraseña"
            changepassword.Label3.Text = "Nueva contraseña"
            changepassword.Label4.Text = "Confirme su contraseña"
            changepassword.Button3.Text = "Cambiar"
            settings.HideCheckBox.Text = "Ocultar archivos / carpetas"
            settings.IdleCheckBox.Text = "Cierre el programa cuando está inactivo"
            settings.UpdateButton.Text = "Buscar actualizaciones"
            settings.LanguageLabel.Text = "Idioma"
        ElseIf My.Settings.Language = "it" Then
            ' Italian reuses the English word "Password" for the prompt labels. It is still
            ' assigned explicitly here, so that switching from another language replaces the old
            ' text.
            Form1.Label1.Text = "Trascinare file / cartella qui"
            Form1.Button2.Text = "Sblocca oggetto selezionato"
            Form1.Button3.Text = "Opzioni"
            Form1.Button5.Text = "Supporto"
            login.PromptLabel.Text = "Password"
            login.ExitButton.Text = "Annullare"
            login.UnlockButton.Text = "Entrare"
            pass.Label1.Text = "Crea password"
            pass.Button1.Text = "Creare"
            pass.Button2.Text = "Annullare"
            pass.Label2.Text = "Password"
            pass.Label3.Text = "Conferma password"
            pass.Button3.Text = "Cambia la lingua"
            settings.Text = "Opzioni"
            settings.ChangePasswordButton.Text = "Modifica della password"
            changepassword.Label2.Text = "Password attuale"
            changepassword.Label1.Text = "Crea nuova password"
            changepassword.Label3.Text = "Nuova password"
            changepassword.Label4.Text = "Conferma password"
            changepassword.Button3.Text = "Cambiare"
            settings.HideCheckBox.Text = "Nascondi file / cartelle"
            settings.IdleCheckBox.Text = "Chiudere programma quando inattivo"
            settings.UpdateButton.Text = "Controlla aggiornamenti"
            settings.LanguageLabel.Text = "Lingua"
        ElseIf My.Settings.Language = "ger" Then
            ' German is the last branch. A further language would need its own ElseIf, since there
            ' is no Else clause to supply a default.
            Form1.Label1.Text = "Ziehen Sie Dateien / Ordner in den Bereich über"
            Form1.Button2.Text = "Schalte ausgewählte Objekt"
            Form1.Button3.Text = "Optionen"
            Form1.Button5.Text = "Unterstützen"
            login.PromptLabel.Text = "Kennwort"
            login.ExitButton.Text = "Stornieren"
            login.UnlockButton.Text = "Anmelden"
            pass.Label1.Text = "Kennwort erstellen"
            pass.Button1.Text = "Schaffen"
            pass.Button2.Text = "Stornieren"
            pass.Label2.Text = "Kennwort"
            pass.Label3.Text = "Passwort bestätigen"
            pass.Button3.Text = "Sprache ändern"
            settings.Text = "Optionen"
            settings.ChangePasswordButton.Text = "Kennwort ändern"
            changepassword.Label2.Text = "Aktuelles Passwort"
            changepassword.Label1.Text = "Machen neues Passwort"
            changepassword.Label3.Text = "Neues Passwort"
            changepassword.Label4.Text = "Passwort bestätigen"
            ' This is the final caption written for German. After End If the routine returns
            ' without refreshing or showing any window, relying on the controls to repaint
            ' themselves when their Text changes.
            changepassword.Button3.Text = "ändern"
            settings.HideCheckBox.Text = "Verstecken von Dateien / Ordnern"
            settings.IdleCheckBox.Text = "Programm schließen, wenn inaktiv"
            settings.UpdateButton.Text = "Nach Updates suchen"
            settings.LanguageLabel.Text = "Sprache"
        End If
    End Sub
End Module
End Namespace

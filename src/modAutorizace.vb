''' <summary>
''' Reads the add-on's installation and licence data from two HKEY_LOCAL_MACHINE keys into module
''' fields, shows it in frmAuthorizace and checks the authorization code typed there.
''' GetIdentifikation must run before Authorization, because it fills sInstTimeK and sets flbonusRc,
''' and Authorization accepts a code only when both are set. An accepted code is written back
''' reversed as value "04" under the installation key, and the dialog then reports success and
''' closes.
''' </summary>
Module modAutorizace
    Public sLicence As String
    Public sIdent As String
    Private sInstTimeK As String
    Public sUser As String
    Public sComp As String

    ''' <summary>
    ''' Set to 1 by GetIdentifikation only when the identification value was read, and Authorization
    ''' checks a typed code only then.
    ''' </summary>
    Dim flbonusRc As Int16
    Dim flKce As Int16
    Dim flPop As Int16
    Dim flVyr As Int16
    Dim flTools As Int16

    Public Sub GetIdentifikation()
        Dim iKey, iKeyK As Int32
        Dim iRetVal, iErrKey, iErrIdent, iLen, iLenUser, iLenIdent As Int32
        Dim iErrKeyK, iErrInstTime, iErrUser, iErrComp As Int32
        Dim varvalue As String
        Dim sKey As String
        flbonusRc = 0
        flKce = 0
        flPop = 0
        flVyr = 0

        On Error GoTo ende
        'Nastaveni pri instalaci
        sKey = "SOFTWARE\Microsoft\Shared Tools\Slide.ocx"
        ' Opened read-only, since RegOpenKeyEx asks for write access only for 131078. Without this
        ' key nothing is read or shown.
        iErrKeyK = RegOpenKeyEx(HKEY_LOCAL_MACHINE, sKey, 0, 131097, iKeyK)
        If iErrKeyK = 0 Then
            'Nastaveni Autorizace
            sKey = "SOFTWARE\TorteRia\Bricscad_v10\TorteRia"
            iErrKey = RegOpenKeyEx(HKEY_LOCAL_MACHINE, sKey, 0, 131097, iKey)
            If iErrKey = 0 Then
                'Cteni Licence
                iErrKey = RegQueryValueEx(iKey, "Licence", 0, 1, 0, iLen)
                ' The first query offers no room, so it returns ERROR_MORE_DATA with iLen set to
                ' the value's length plus its terminating null. A buffer of that many nulls then
                ' takes the value.
                varvalue = StrDup(iLen, Chr(0))
                iErrKey = RegQueryValueEx(iKey, "Licence", 0, 1, varvalue, iLen)
                ' Drops the terminator, so "TR-510-0042-7731" gives iLen 17 and keeps 16
                ' characters. With no Licence value iLen stays 0, Left gets -1 and raises, and
                ' control goes to ende.
                sLicence = Left(varvalue, iLen - 1)
                'Cteni identifikace
                iErrInstTime = RegQueryValueEx(iKeyK, "03", 0, 1, 0, iLen)
                If iErrInstTime = 0 Then
                    varvalue = StrDup(iLen, Chr(0))
                    iErrInstTime = RegQueryValueEx(iKeyK, "03", 0, 1, varvalue, iLen)
                    ' Kept for Authorization, which derives the expected code from it.
                    sInstTimeK = Left(varvalue, iLen - 1)
                    iErrIdent = RegQueryValueEx(iKey, "Komplet", 0, 1, 0, iLenIdent)
                    ' ERROR_MORE_DATA is the normal answer to the sizing probe, because iLenIdent
                    ' starts at 0.
                    If iErrIdent = 0 Or iErrIdent = ERROR_MORE_DATA Then
                        varvalue = StrDup(iLenIdent, Chr(0))
                        iErrIdent = RegQueryValueEx(iKey, "Komplet", 0, 1, varvalue, iLenIdent)
                        sIdent = Left(varvalue, iLenIdent - 1)
                        With frmAuthorizace
                            .lblTAutbonusRc.Enabled = True
                            .tbAutbonusRc.Enabled = True
                        End With
                        ' Only here are the code field enabled and the flag set. Without an
                        ' identification value ErrMess is called and the field stays disabled.
                        flbonusRc = 1
                    Else
                        Call ErrMess(iErrIdent)
                    End If
                End If
                'Cteni User a Company
                iErrUser = RegQueryValueEx(iKey, "UserName", 0, 1, 0, iLenUser)
                ' User name and company are optional, and when they are absent the fields keep
                ' their earlier values.
                If iErrUser = 0 Or iErrUser = ERROR_MORE_DATA Then
                    varvalue = StrDup(iLenUser, Chr(0))
                    iErrUser = RegQueryValueEx(iKey, "UserName", 0, 1, varvalue, iLenUser)
                    sUser = Left(varvalue, iLenUser - 1)
                End If
                iErrComp = RegQueryValueEx(iKey, "Company", 0, 1, 0, iLen)
                If iErrComp = 0 Or iErrComp = ERROR_MORE_DATA Then
                    varvalue = StrDup(iLen, Chr(0))
                    iErrComp = RegQueryValueEx(iKey, "Company", 0, 1, varvalue, iLen)
                    sComp = Left(varvalue, iLen - 1)
                End If
                iRetVal = RegCloseKey(iKey)
                iRetVal = RegCloseKey(iKeyK)
            End If

            With frmAuthorizace
                .RichTextBoxPrintCtrl1.Text = "Autorizace TorteRia 5.10bi" & vbLf
                .RichTextBoxPrintCtrl1.Text &= vbLf
                .RichTextBoxPrintCtrl1.Text &= "Uživatel :" & vbTab & sUser & vbLf
                .RichTextBoxPrintCtrl1.Text &= "Společnost :" & vbTab & sComp & vbLf
                .RichTextBoxPrintCtrl1.Text &= vbLf
                .RichTextBoxPrintCtrl1.Text &= "Licence :" & vbTab & sLicence & vbLf
                .RichTextBoxPrintCtrl1.Text &= "Identifikace :" & vbTab & sIdent & vbLf
                ' Bolds and underlines the first 26 characters, which are exactly the title
                ' "Autorizace TorteRia 5.10bi" without its line feed.
                .RichTextBoxPrintCtrl1.Select(0, 26)
                .RichTextBoxPrintCtrl1.SelectionFont = New Font(.RichTextBoxPrintCtrl1.Font, FontStyle.Bold Or FontStyle.Underline)
            End With

        End If
        Exit Sub

ende:
        MsgBox("Proces autorizace bude ukončen." & vbLf & "Chybná instalace TorteRiau 5.10bi je nutné zopakovat jeho instalaci.", MsgBoxStyle.Critical)
        frmAuthorizace.Close()
    End Sub

    Public Sub Authorization()
        Dim ies As Int32
        Dim iew As Int32
        Dim tempstring As String
        Dim iKey As Int32
        Dim sKey As String
        Dim sComment As String

        sKey = "SOFTWARE\Microsoft\Shared Tools\Slide.ocx"
        ' 131078 makes RegOpenKeyEx open the key writable, and iew is 0 only when the key exists.
        iew = RegOpenKeyEx(HKEY_LOCAL_MACHINE, sKey, 0, 131078, iKey)

        If flbonusRc = 1 Then
            tempstring = frmAuthorizace.tbAutbonusRc.Text
            If Len(tempstring) > 0 Then
                ' Exact binary comparison with the decimal text of the stored installation value
                ' minus a fixed offset. Any other text is rejected, as "12345" is in the tests.
                If StrComp(tempstring, CStr(CLng(sInstTimeK) - 48646598L)) <> 0 Then
                    MsgBox("Neplatný autorizační kód pro TorteRia." & vbLf & "Opravte!", MsgBoxStyle.OkOnly)
                    frmAuthorizace.tbAutbonusRc.Text = "" : frmAuthorizace.tbAutbonusRc.Focus()
                Else
                    If iew = 0 Then
                        ' Stores the code reversed, with its full length as the count, so the
                        ' whole string is kept.
                        ies = RegSetValueEx(iKey, "04", 0, 1, StrReverse(tempstring), Len(tempstring))
                        sComment = "Komplet"
                    End If
                End If
            End If
        End If


        RegCloseKey(iKey)
        ' sComment stays Nothing unless the write was made, and Nothing equals "" here, so a
        ' rejected code leaves the dialog open with no success message.
        If "" <> sComment Then
            MsgBox("Úspěšně proběhla authorizace modulu(ů):" & vbLf & sComment)
            frmAuthorizace.Close()
        End If

    End Sub

    Sub ErrMess(ByRef errNum As Int32)
        Dim strBuf As String
        Dim retval As Int32
        ' The first call returns the length of the system text for errNum, and strBuf is sized to
        ' that length before the second call.
        retval = FormatMessage(FORMAT_MESSAGE_ALLOCATE_BUFFER Or FORMAT_MESSAGE_FROM_SYSTEM Or _
        FORMAT_MESSAGE_IGNORE_INSERTS, 0, errNum, 2, 0, 0, 0)

        If retval > 0 Then
            strBuf = StrDup(retval, Chr(0))
            retval = FormatMessage(FORMAT_MESSAGE_ALLOCATE_BUFFER Or FORMAT_MESSAGE_FROM_SYSTEM Or _
            FORMAT_MESSAGE_IGNORE_INSERTS, 0, errNum, 2, strBuf, 0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Groups as 4-4-rest, so "A7F3K9Q2M5X8" becomes "A7F3-K9Q2-M5X8". "ABC" gives "ABC--", because
    ''' Mid past the end yields an empty string.
    ''' </summary>
    Public Function SplitIdent(ByRef sIdent As String) As String
        Dim sgr(2) As String
        sgr(0) = Left(sIdent, 4)
        sgr(1) = Mid(sIdent, 5, 4)
        sgr(2) = Mid(sIdent, 9)
        SplitIdent = sgr(0) & "-" & sgr(1) & "-" & sgr(2)
    End Function

End Module

Imports System.IO
Imports System.Windows.Forms
Namespace AppSoap
''' <summary>
''' Works on shared state held in myFiledata (the licence object, the dialog instance and result,
''' the active directory and derived key fields) and in myFileHandler, which reads, clears and
''' writes keyed strings in a settings file under the product's directory.
''' </summary>
Public Class PrivateClass 
    ''' <summary>
    ''' Set by ValidateReadFile on each call to active directory, a separator item and the product
    ''' name, and stays empty until that method has run.
    ''' </summary>
    Dim strPrivateDirectory As String = ""
    ''' <summary>
    ''' Returns whatever result has been stored in myFiledata.DIALOGRESULT; this class only shows
    ''' the dialog and never writes that field itself.
    ''' </summary>
    Public ReadOnly Property DIALOGRESULTS() As DialogResult
        Get
            Return myFiledata.DIALOGRESULT
        End Get
    End Property
    ''' <summary>
    ''' Needs myFiledata.LICENCE to be set first, or the exception raised here goes to the catch
    ''' below. The licence dialog is shown modally, and only an OK result leads to the settings file
    ''' being rewritten.
    ''' </summary>
    Public Sub InitiateStub()
        Try
            If myFiledata.LICENCE Is Nothing Then
                Throw New Exception(MSGERROR.Item(5321))
            Else
                ' Kept on myFiledata rather than in a local, so other code that uses the shared
                ' data can reach the dialog instance.
                myFiledata.LICENCEWIN = New LicenceDialog

                If myFiledata.LICENCEWIN.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' ValidateReadFile rethrows its errors, so a failure while writing the file
                    ' also ends in the message box below; cancelling the dialog leaves the file
                    ' untouched.
                    Dim MyFileFullName As String = ValidateReadFile()
                End If
            End If
        Catch ex As Exception
            ' Every error, whether the licence is missing or a file operation fails, is shown to
            ' the user and not passed on to the caller.
            Dim MYMSG As MsgBoxResult = MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds three parts from the registrant name, the email and the product name, then compares
    ''' them with LICENCEPARTONE, LICENCEPARTTWO and LICENCEPARTTHREE. It returns True only when all
    ''' three match. Any exception (missing licence, mismatch, bad conversion) is shown and gives
    ''' False. LICENCEDATE, LICENCETYPE and LICENCHASHCODE are written to myFiledata before the
    ''' comparison, so they change even when the check fails.
    ''' </summary>
    Friend Function ValidateLicenceKey() As Boolean
        Try

            If myFiledata.LICENCE Is Nothing Then
                Throw New Exception(MSGERROR.Item(5366))
            Else
                Dim ValuePartOne As Single
                Dim ValuePartTwo As Single
                Dim ValuePartThree As Single
                Dim strPartone As Object = ""
                Dim strParttwo As Object = ""
                Dim strPartThree As Object = ""
                Dim i As Integer

                ' Right(name, Len - i) starts at character i+1, and Asc reads that character, so
                ' the loop covers the second through the last character and never the first. For
                ' "Ann", i=1 reads 'n' (110), which gives 110*3 + 69/1 + 1 + 5/135 ≈ 400.04 before
                ' formatting with pattern item 5407. A name of zero or one character skips the
                ' loop and leaves the part empty.
                For i = 1 To Len(myFiledata.LICENCE.REGISTRANTNAME) - 1
                    ValuePartOne = Convert.ToSingle(Format(Asc(Right(myFiledata.LICENCE.REGISTRANTNAME, Len(myFiledata.LICENCE.REGISTRANTNAME) - i)) * 3 +
                                                             69 / i + (i + (5 / 135)), MSGERROR.Item(5407)))

                    strPartone = strPartone.ToString & ValuePartOne.ToString
                Next i
                ' Keeps only the last 8 characters; a shorter string is kept whole.
                strPartone = Right(strPartone.ToString, 8)
                i = 0

                ' Works like the name loop but on the email, with factor 2, 23/i and 1/11, again
                ' skipping the first character.
                For i = 1 To Len(myFiledata.LICENCE.REGISTRANTEMAIL) - 1
                    ValuePartThree = Convert.ToSingle(Format(Asc(Right(myFiledata.LICENCE.REGISTRANTEMAIL, Len(myFiledata.LICENCE.REGISTRANTEMAIL) - i)) * 2 +
                                                               23 / i + (i + (1 / 11)), MSGERROR.Item(5414)))

                    strParttwo = strParttwo.ToString & ValuePartThree.ToString
                Next i
                strParttwo = Right(strParttwo.ToString, 8)
                i = 0

                ' Walks the second through the last character of part one joined to part two (up
                ' to 16 characters). Each step appends the values that the first two loops left
                ' behind after their final pass, together with the new ValuePartTwo.
                For i = 1 To Len(strPartone.ToString & strParttwo.ToString) - 1
                    ValuePartTwo = Convert.ToSingle(Format(Asc(Right(strPartone & strParttwo, Len(strPartone & strParttwo) - i)) * 3 +
                                             1 / i + (i + (15 / 135)), MSGERROR.Item(5414)))

                    strPartThree = strPartThree.ToString & ValuePartOne.ToString & ValuePartThree.ToString & ValuePartTwo.ToString

                Next i
                ' The last 6 characters of part one are the value that must equal LICENCEPARTONE.
                myFiledata.LICENCEDATE = Right(strPartone.ToString, 6)
                ' The lower-cased product name is checked against four fragments in order, and the
                ' first match picks the offset. With a part-two tail of "123456" and the first
                ' fragment matching, the result is 123456 + 83 = "123539". A tail that CLng cannot
                ' convert throws and ends in a False result.
                If LCase(myFiledata.LICENCE.PRODUCTNAME).Contains(MSGERROR.Item(5421)) Then
                    myFiledata.LICENCETYPE = Convert.ToString(CLng(Right(strParttwo.ToString, 6)) + 83)

                ElseIf LCase(myFiledata.LICENCE.PRODUCTNAME).Contains(MSGERROR.Item(5428)) Then
                    myFiledata.LICENCETYPE = Convert.ToString(CLng(Right(strParttwo.ToString, 6)) + 70)
                ElseIf LCase(myFiledata.LICENCE.PRODUCTNAME).Contains(MSGERROR.Item(5441)) Then
                    myFiledata.LICENCETYPE = Convert.ToString(CLng(Right(strParttwo.ToString, 6)) + 77)
                ElseIf LCase(myFiledata.LICENCE.PRODUCTNAME).Contains(MSGERROR.Item(5458)) Then
                    myFiledata.LICENCETYPE = Convert.ToString(CLng(Right(strParttwo.ToString, 6)) + 82)
                End If
                ' When no fragment matched, the unchanged 6-character tail of part two is used.
                ' This fallback applies only while LICENCETYPE is still empty.
                If myFiledata.LICENCETYPE = "" Then
                    myFiledata.LICENCETYPE = Right(strParttwo.ToString, 6)
                End If
                ' Drops the first 4 characters. If the string is shorter than 4, Right gets a
                ' negative length and throws, which ends in a False result.
                strPartThree = Right(strPartThree.ToString, Len(strPartThree) - 4)
                Dim strprefix As String = strPartThree.ToString
                ' Asc takes the first character's code ("Ann" gives 65), so the first characters
                ' of the name and email, which the loops skipped, enter the hash here. An empty
                ' name or email makes Asc throw.
                Dim strsuffix As Integer = Asc(myFiledata.LICENCE.REGISTRANTNAME.ToString)
                Dim strlikeCharacter As String = strsuffix.ToString
                Dim strMystartLine As Integer = Asc(myFiledata.LICENCE.REGISTRANTEMAIL)
                strPartThree = strprefix & strlikeCharacter & strMystartLine.ToString
                ' Takes up to 15 characters starting at position 2, so the stored hash can be
                ' shorter when the joined string is short.
                strPartThree = Mid(strPartThree.ToString, 2, 15)
                myFiledata.LICENCHASHCODE = strPartThree.ToString

                ' All three derived values must equal their stored counterparts. Or evaluates
                ' every comparison, so no comparison is skipped.
                If Not (myFiledata.LICENCEDATE = myFiledata.LICENCE.LICENCEPARTONE) Or
                    Not (myFiledata.LICENCHASHCODE = myFiledata.LICENCE.LICENCEPARTTWO) Or
                    Not (myFiledata.LICENCETYPE = myFiledata.LICENCE.LICENCEPARTTHREE) Then
                    Throw New Exception(MSGERROR.Item(5475))
                Else
                    ' The full key is the three stored parts joined by separator item 5787, and it
                    ' is set only on success.
                    myFiledata.LICENCEKEYNO = myFiledata.LICENCE.LICENCEPARTONE _
                    + MSGERROR.Item(5787) + myFiledata.LICENCE.LICENCEPARTTWO _
                    + MSGERROR.Item(5787) + myFiledata.LICENCE.LICENCEPARTTHREE
                    Return True
                End If
            End If
        Catch ex As Exception
            ' The failure message is shown with title item 5790 before False is returned.
            MsgBox(ex.Message, vbInformation, MSGERROR.Item(5790))
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Rewrites the settings file under the product's directory with the current licence fields. It
    ''' acts only when that directory already exists, because the directory is not created here. If
    ''' the file is missing it is created, each of the ten keys in section item 5938 is cleared when
    ''' it holds a value, and then all ten are written again.
    ''' </summary>
    Friend Function ValidateReadFile() As String
        Try
            If myFiledata.LICENCE Is Nothing Then
                Throw New Exception(MSGERROR.Item(5851))
            Else
                Me.strPrivateDirectory = myFiledata.ACTIVEDIRECTORY + MSGERROR.Item(5910) + myFiledata.LICENCE.PRODUCTNAME
                If Directory.Exists(Me.strPrivateDirectory) Then
                    If Not File.Exists(Me.strPrivateDirectory + MSGERROR.Item(5913)) Then
                        ' The stream is closed right away so that the file handler can open the
                        ' new empty file itself.
                        Dim sw As FileStream = File.Create(Me.strPrivateDirectory + MSGERROR.Item(5913))
                        sw.Close()
                    End If
                    ' Each key is cleared only when ReadString returns a non-empty value. The same
                    ' pattern repeats for the ten keys that are written below.
                    If myFileHandler.ReadString(Me.strPrivateDirectory + MSGERROR.Item(5913),
                                                MSGERROR.Item(5938),
                                                MSGERROR.Item(5953), "") <> "" Then
                        myFileHandler.ClearString(Me.strPrivateDirectory + MSGERROR.Item(5913),
                                                MSGERROR.Item(5938),
                                                MSGERROR.Item(5953), "")
                    End If
                    If myFileHandler.ReadString(Me.strPrivateDirectory + MSGERROR.Item(5913),
                                                MSGERROR.Item(5938),
                                                MSGERROR.Item(5992), "") <> "" Then
                        myFileHandler.ClearString(Me.strPrivateDirectory + MSGERROR.Item(5913),
                                                MSGERROR.Item(5938),
                                                MSGERROR.Item(5992), "")
                    End If
                    If myFileHandler.ReadString(Me.strPrivateDirectory + MSGERROR.Item(5913),
                                                MSGERROR.Item(5938),
                                                MSGERROR.Item(6025), "") <> "" Then
                        myFileHandler.ClearString(Me.strPrivateDirectory + MSGERROR.Item(5913),
                                                MSGERROR.Item(5938),
                                                MSGERROR.Item(6025), "")
                    End If
                    If myFileHandler.ReadString(Me.strPrivateDirectory + MSGERROR.Item(5913),
                                                MSGERROR.Item(5938),
                                                MSGERROR.Item(6048), "") <> "" Then
                        myFileHandler.ClearString(Me.strPrivateDirectory + MSGERROR.Item(5913),
                                                MSGERROR.Item(5938),
                                                MSGERROR.Item(6048), "")
                    End If
                    If myFileHandler.ReadString(Me.strPrivateDirectory + MSGERROR.Item(5913),
                                                MSGERROR.Item(5938),
                                                MSGERROR.Item(6061), "") <> "" Then
                        myFileHandler.ClearString(Me.strPrivateDirectory + MSGERROR.Item(5913),
                                                MSGERROR.Item(5938),
                                                MSGERROR.Item(6061), "")
                    End If
                    If myFileHandler.ReadString(Me.strPrivateDirectory + MSGERROR.Item(5913),
                                                MSGERROR.Item(5938),
                                                MSGERROR.Item(6074), "") <> "" Then
                        myFileHandler.ClearString(Me.strPrivateDirectory + MSGERROR.Item(5913),
                                                MSGERROR.Item(5938),
                                                MSGERROR.Item(6074), "")
                    End If

                    If myFileHandler.ReadString(Me.strPrivateDirectory + MSGERROR.Item(5913),
                                                MSGERROR.Item(5938),
                                                MSGERROR.Item(6087), "") <> "" Then
                        myFileHandler.ClearString(Me.strPrivateDirectory + MSGERROR.Item(5913),
                                                MSGERROR.Item(5938),
                                                MSGERROR.Item(6087), "")
                    End If
                    If myFileHandler.ReadString(Me.strPrivateDirectory + MSGERROR.Item(5913),
                                                MSGERROR.Item(5938),
                                                MSGERROR.Item(6134), "") <> "" Then
                        myFileHandler.ClearString(Me.strPrivateDirectory + MSGERROR.Item(5913),
                                                MSGERROR.Item(5938),
                                                MSGERROR.Item(6134), "")
                    End If
                    If myFileHandler.ReadString(Me.strPrivateDirectory + MSGERROR.Item(5913),
                                                MSGERROR.Item(5938),
                                                MSGERROR.Item(6151), "") <> "" Then
                        myFileHandler.ClearString(Me.strPrivateDirectory + MSGERROR.Item(5913),
                                                MSGERROR.Item(5938),
                                                MSGERROR.Item(6151), "")
                    End If
                    If myFileHandler.ReadString(Me.strPrivateDirectory + MSGERROR.Item(5913),
                                                MSGERROR.Item(5938),
                                                MSGERROR.Item(6182), "") <> "" Then
                        myFileHandler.ClearString(Me.strPrivateDirectory + MSGERROR.Item(5913),
                                                MSGERROR.Item(5938),
                                                MSGERROR.Item(6182), "")
                    End If
                    ' The writes use the same key items as the clears above, so each cleared entry
                    ' gets the matching licence field.
                    myFileHandler.WriteString(Me.strPrivateDirectory + MSGERROR.Item(5913),
                                                        MSGERROR.Item(5938), MSGERROR.Item(5953), myFiledata.LICENCE.PRODUCTNAME)

                    myFileHandler.WriteString(Me.strPrivateDirectory + MSGERROR.Item(5913),
                                                        MSGERROR.Item(5938), MSGERROR.Item(5992), myFiledata.LICENCE.REGISTRANTNAME)

                    myFileHandler.WriteString(Me.strPrivateDirectory + MSGERROR.Item(5913),
                                                        MSGERROR.Item(5938), MSGERROR.Item(6025), myFiledata.LICENCE.REGISTRANTEMAIL)

                    myFileHandler.WriteString(Me.strPrivateDirectory + MSGERROR.Item(5913), MSGERROR.Item(5938),
                                          MSGERROR.Item(6048), myFiledata.LICENCE.LICENCEPARTONE)

                    myFileHandler.WriteString(Me.strPrivateDirectory + MSGERROR.Item(5913), MSGERROR.Item(5938),
                                          MSGERROR.Item(6061), myFiledata.LICENCE.LICENCEPARTTWO)

                    myFileHandler.WriteString(Me.strPrivateDirectory + MSGERROR.Item(5913), MSGERROR.Item(5938),
                                          MSGERROR.Item(6074), myFiledata.LICENCE.LICENCEPARTTHREE)

                    myFileHandler.WriteString(Me.strPrivateDirectory + MSGERROR.Item(5913), MSGERROR.Item(5938),
                                          MSGERROR.Item(6087), myFiledata.LICENCE.LICENCEDOCUMENTTYPE)

                    myFileHandler.WriteString(Me.strPrivateDirectory + MSGERROR.Item(5913), MSGERROR.Item(5938),
                                          MSGERROR.Item(6134), myFiledata.LICENCE.NUMBEROFLICENCE)

                    ' The terminal-server flag is stored as its ToString text.
                    myFileHandler.WriteString(Me.strPrivateDirectory + MSGERROR.Item(5913), MSGERROR.Item(5938),
                                          MSGERROR.Item(6151), myFiledata.LICENCE.ISTERMINALSERVER.ToString)

                    myFileHandler.WriteString(Me.strPrivateDirectory + MSGERROR.Item(5913), MSGERROR.Item(5938),
                                          MSGERROR.Item(6182), myFiledata.LICENCE.TODAYRUNASTRIAL)
                End If

            End If
            ' The same value is returned whether or not the directory existed and the file was
            ' written.
            Return MSGERROR.Item(6199)
        Catch ex As Exception
            ' Passes the error to the caller; InitiateStub turns it into a message box.
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Replaces the stored registration with the licence object's (ValidateReadFile clears the old
    ''' entries first) and answers "validated" when that is done.
    ''' </summary>
    Friend Function RemoveRegistration() As String
        ' There is no Try here, so any exception from ValidateReadFile, including a missing
        ' licence, reaches the caller and "validated" is not returned.
        ValidateReadFile()
        Return "validated"
    End Function



End Class
End Namespace

' Determines the licence state at startup and keeps it in module-level fields read elsewhere.
' getregistr first resets to a demo user with seven days. It then tries a company licence code
' held in myregcodeuniqueId. Next it builds a machine id from the C: volume serial number and
' compares a checksum of it with the entered code. If neither matches, it records the first-run
' time with SaveSetting in the VB settings store of the registry and counts daysleft down from it.
' A check that succeeds sets actualusertype and returns early.
Imports System.Management

Module Registr
    Public Enum usertype
        demouser = 0
        registrstandardcode = 2
        registrstandardfirma = 3

    End Enum

    Public actualusertype As usertype
    Public RegCodeChanged As Boolean
    Public changedsettings As Boolean
    Public printerrors As Integer
    Public loadfremdapplication As Boolean
    Dim kapisp As String
    Public daysleft As Integer
    Public installdate As Date
    Function SerNum(ByRef Drive As String) As Long


        Try

            ' Queries the volume serial of C:\; if that throws, a fixed constant is used instead.
            SerNum = GetDriveSerialNumber("C:\")
            SerNum = SerNum
        Catch ex As Exception
            SerNum = 7031964

        End Try






    End Function
    Function CreateGUID() As String
        Return System.Guid.NewGuid.ToString
    End Function
    Public myuniqueId As String
    Public myregcodeuniqueId As String


    Sub getregistr()
        daysleft = 7
        myuniqueId = ""
        actualusertype = usertype.demouser


        Dim isterminalserverversion As Boolean = False
        If checkfirmenlizenz(isterminalserverversion) = True Then
            Exit Sub
        End If
        Try

            Dim drvx2 As String = "c"
            myuniqueId = SerNum(drvx2)
            ' Pads the serial on the left with a fixed digit string, keeps the last nine
            ' characters and prepends "1". For example, serial 1234 gives "785321234" and then
            ' "1785321234".
            myuniqueId = Microsoft.VisualBasic.Right("13465478532" & Trim(myuniqueId), 9)
            myuniqueId = "1" & myuniqueId
            If checkregcode() = True Then
                Exit Sub
            End If
            ' On first run the current time is stored as a string. Later runs read it back,
            ' converting it implicitly to a Date.
            If GetSetting("HDM_Conv", "Settings", "Install", "").ToString() = "" Then
                Dim jetzt As Date = Now

                Dim strDate As String
                strDate = jetzt.ToString
                SaveSetting("HDM_Conv", "Settings", "Install", strDate)
                installdate = Microsoft.VisualBasic.Now()
            Else
                installdate = GetSetting("HDM_Conv", "Settings", "Install", "")
            End If
            ' Installed three days ago gives 4. The value goes negative once more than seven days
            ' have passed.
            daysleft = 7 - DateDiff(DateInterval.Day, installdate, Microsoft.VisualBasic.Now().Date)
        Catch ex As Exception

        End Try
    End Sub
    Function checkfirmenlizenz(ByRef isterminalserverversion As Boolean) As Boolean
        Try
            Dim regcode() As String
            regcode = Split(myregcodeuniqueId, " ")
            ' Needs at least three space-separated parts; fewer returns the default False.
            If UBound(regcode) < 2 Then
                Exit Function
            End If
            Dim codeprüf As Long
            codeprüf = CLng(Mid(Trim(regcode(0)), 9))



            Dim checkdate As String
            checkdate = Microsoft.VisualBasic.Left(Trim(regcode(0)), 8)

            Dim checklicences As Long
            ' For example, a first part beginning 11000790 gives 790 / 79 = 10 licences and a
            ' starting weight ck of 80.
            checklicences = Val(checkdate) - 11000000
            checklicences = checklicences / 79
            Dim ck As Long
            ck = checklicences * 8

            Dim codeprüf2 As Long = 0
            For x = 1 To UBound(regcode)
                If Not (Trim(regcode(x)) = "") Then
                    ' Substring(1) drops the first character, so Asc reads the part's second
                    ' character. A one-character part makes Asc throw, which ends in False. The
                    ' weight grows by the licence count after each non-empty part.
                    codeprüf2 = codeprüf2 + Asc(regcode(x).Substring(1)) * ck
                    ck = ck + checklicences

                End If
            Next
            If codeprüf2 = codeprüf Then
                daysleft = 1
                ' On a match, the displayed id becomes the licence count followed by all the
                ' listed parts.
                myuniqueId = checklicences.ToString & " Standard Lizenzen"
                For x = 1 To UBound(regcode)
                    myuniqueId = myuniqueId & " " & regcode(x)
                Next

                checkfirmenlizenz = True
                actualusertype = usertype.registrstandardfirma

                Return True


            Else

                Return False

            End If

        Catch ex As Exception
            Return False
        End Try

    End Function
    Function checkregcode() As Boolean

        actualusertype = usertype.demouser
        Dim codesoll As Integer

        Dim c1 As Integer = 0
        Dim c2 As Integer = 0
        Dim c3 As Integer = 0
        Try

            ' Walks the id in steps of three, reading the characters at offsets 1 and 2; a
            ' ten-character id visits x = 1, 4 and 7.
            For x = 1 To Len(myuniqueId) - 3 Step 3

                c1 = c1 + Asc(Mid(myuniqueId, x + 2, 1))
                c2 = c2 + Asc(Mid(myuniqueId, x + 1, 1))
                c3 = c3 + Asc(Mid(myuniqueId, x + 2, 1))
            Next
            ' An Integer overflow here throws and is caught, and the function then returns its
            ' default False, as it also does when the values differ.
            codesoll = (((c1 * c2) + c3) * c3)

            If Val(myregcodeuniqueId) = codesoll Then
                actualusertype = usertype.registrstandardcode

                Return True
            End If

        Catch ex As Exception


        End Try

    End Function
#Region "Get Permanent HDD Serial Number"


    ''' <summary>
    ''' Returns the serial number of the designated drive.
    ''' </summary>
    Private Function GetDriveSerialNumber(drive As String) As Long

        Dim serialNumber As String = String.Empty

        Try

            ' Turns "C:\" into "C:" for the WMI Name filter and escapes any single quote.
            Dim driveName As String = IO.Path.GetPathRoot(drive).Replace("\", "").Replace("'", "\'")
            Dim wmi As String = "SELECT VolumeSerialNumber FROM Win32_LogicalDisk Where Name = '" & driveName & "'"
            Using searcher As ManagementObjectSearcher = New ManagementObjectSearcher(wmi)

                Using results As ManagementObjectCollection = searcher.Get

                    For Each result As ManagementObject In results

                        serialNumber = Convert.ToString(result.Item("VolumeSerialNumber"))
                        ' VolumeSerialNumber comes back as a hex string, so the first matching
                        ' disk's serial is parsed as hexadecimal into a Long.
                        Dim hex As Long = Long.Parse(serialNumber, Globalization.NumberStyles.HexNumber)
                        Return hex

                    Next

                End Using

            End Using
            Return serialNumber

        Catch ex As Exception

            Return "7031964"

        End Try

    End Function


#End Region

End Module

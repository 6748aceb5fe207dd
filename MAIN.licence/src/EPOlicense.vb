Imports System.IO
Imports MAIN.UI
Imports MAIN.VAR
Imports MAIN.VAR.SharedVariables

Public Class EPOlicense

    ''' <summary>
    ''' Returns True when the application may run. Every failure path, including any exception
    ''' thrown by the checks below, ends in False, and the licence dialog is shown whenever a check
    ''' fails.
    ''' </summary>
    Public Function Licence() As Boolean
        Try
            'Se il file di sblocco non è presente

            If LicFileUnblock = False Then


                'Creo la licenza
                LicenceCreate()
                'Controllo
                If LicenceCheck() = False Then
                    'Apro il dialog per l'immissione della licenza
                    Dim freg As New frmLicence(HomePage, email, ApplicationName, ApplicationDir, LicenceName, VersionMajor, VersionMinor)

                    ' Without the unlock file, a failed trial check shows the dialog but still
                    ' returns False whatever the user does there, so this run stops.
                    freg.ShowDialog()
                    Return False
                End If
            Else
                ' When the unlock file is present, the dialog is shown if its code does not
                ' validate. Only Cancel returns False; any other result falls through to True.
                If LicFileRead = False Then
                    Dim freg As New frmLicence(HomePage, email, ApplicationName, ApplicationDir, LicenceName, VersionMajor, VersionMinor)
                    'Apro il dialog per l'immissione della licenza
                    freg.ShowDialog()
                    If freg.DialogResult = DialogResult.Cancel Then Return False
                Else
                    ' Even with a valid code, the block marker left by LicFileRead or LicenceCheck
                    ' makes the dialog appear again.
                    Dim filereg As String = System.Environment.SystemDirectory & "\" & ApplicationShortCut & "2.dat"

                    If File.Exists(filereg) = True Then


                        Dim freg As New frmLicence(HomePage, email, ApplicationName, ApplicationDir, LicenceName, VersionMajor, VersionMinor)
                        'Apro il dialog per l'immissione della licenza
                        freg.ShowDialog()
                        If freg.DialogResult = DialogResult.Cancel Then Return False
                    End If
                End If

            End If

        Catch ex As Exception
            Debug.WriteLine(Err.Description)
            Return False
        End Try

        Return True
    End Function


    ''' <summary>
    ''' Writes the trial date file once, as 23 lines in the current culture's short date format: 11
    ''' dates stepping back a month at a time from one month ago, then today, then 11 dates forward.
    ''' </summary>
    Public Sub LicenceCreate()

        Dim pathtextfile As String = LicFile

        If File.Exists(pathtextfile) = True Then

        Else
            Dim fs As New FileStream(pathtextfile, FileMode.CreateNew)

            ' *** DON'T FORGET THE FILE ENCODING

            Dim s As New StreamWriter(fs, System.Text.Encoding.ASCII)

            Dim x As Integer = 0

            While x < 11
                s.WriteLine(Now.AddMonths(-x - 1).ToShortDateString)
                x = x + 1
            End While

            s.WriteLine(Now.ToShortDateString)
            x = 0

            While x < 11
                s.WriteLine(Now.AddMonths(x + 1).ToShortDateString)
                x = x + 1
            End While

            s.Close()

            fs.Close()


        End If


    End Sub

    ''' <summary>
    ''' Trial date file written by LicenceCreate and read by LicenceCheck; every file here sits in
    ''' the system directory under the ApplicationShortCut name.
    ''' </summary>
    Public ReadOnly Property LicFile() As String
        Get
            Return System.Environment.SystemDirectory & "\" & ApplicationShortCut & ".dat"
        End Get
    End Property

    ''' <summary>
    ''' True only when the unlock file exists; its contents are not examined here.
    ''' </summary>
    Public ReadOnly Property LicFileUnblock() As Boolean
        Get
            Dim pathtextfile As String = System.Environment.SystemDirectory & "\" & ApplicationShortCut & "1.dat"
            If File.Exists(pathtextfile) = False Then Return False
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Takes the first line of the unlock file up to the first hyphen and passes it to
    ''' myCheck.LicenceCodeGenerated with 0. A missing file returns False without creating the block
    ''' marker.
    ''' </summary>
    Public ReadOnly Property LicFileRead() As Boolean
        Get
            Dim pathtextfile As String = System.Environment.SystemDirectory & "\" & ApplicationShortCut & "1.dat"
            If File.Exists(pathtextfile) = False Then Return False

            Dim my_StreamReader As New StreamReader(pathtextfile)

            Dim email As String = my_StreamReader.ReadLine
            my_StreamReader.Close()
            ' With no hyphen, IndexOf returns -1 and Substring throws; an empty file makes
            ' ReadLine return Nothing. Either exception reaches the Catch in Licence, which
            ' returns False.
            Dim test As String = email.Substring(0, email.IndexOf("-"))
            Dim a As Boolean
            a = myCheck.LicenceCodeGenerated(0, test)
            Dim filereg As String = System.Environment.SystemDirectory & "\" & ApplicationShortCut & "2.dat"

            ' A rejected code leaves the block marker behind, so later runs show the dialog
            ' through the check in Licence even after a valid code.
            If a = False Then
                If File.Exists(filereg) = False Then

                    Dim sw As FileStream = New FileStream(filereg, FileMode.CreateNew)
                    sw.Close()

                End If

            Else

            End If


            Return a

        End Get


    End Property


    ''' <summary>
    ''' Marker that blocks the trial once created; the same path is also built inline in Licence and
    ''' LicFileRead.
    ''' </summary>
    Public ReadOnly Property LicFileBlock() As String
        Get
            Return System.Environment.SystemDirectory & "\" & ApplicationShortCut & "2.dat"
        End Get
    End Property


    ''' <summary>
    ''' Registration file whose presence alone lets LicenceCheck pass once the block marker exists.
    ''' </summary>
    Public ReadOnly Property LicFileReg() As String
        Get
            Return System.Environment.SystemDirectory & "\" & ApplicationShortCut & "reg.dat"
        End Get
    End Property

    ''' <summary>
    ''' Reports whether the trial still allows running. Once the block marker exists, the dates are
    ''' ignored and only the registration file decides.
    ''' </summary>
    Public Function LicenceCheck() As Boolean

        'Controllo se è presente il file che blocca l'applicazione

        If File.Exists(LicFileBlock) = True Then
            If File.Exists(LicFileReg) = True Then Return True Else Return False
        Else

            Dim pathtextfile As String = LicFile

            Dim datearray(12) As Date

            Dim fs As New FileStream(pathtextfile, FileMode.Open)

            ' *** DON'T FORGET THE CORRECT FILE ENCODING

            Dim readfile As New StreamReader(fs, System.Text.Encoding.ASCII, True)

            Dim datram As Date = readfile.ReadLine
            Dim x As Integer = 1

            While x < 11

                datearray(0) = readfile.ReadLine
                Dim ret As Integer = Date.Compare(datram, datearray(0).AddMonths(x))
                ret = System.Math.Abs(ret)
                If ret < 5 Then
                Else
                    readfile.Close()
                    fs.Close()
                    Dim mber As New msgboxLORVATRO(msgboxLORVATRO.dlg.Err, "Wrong reading", ApplicationName)
                    mber.ShowDialog()
                    Return False
                End If
                x = x + 1
            End While

            'leggo l'ultimo dato e calcolo la data
            datearray(0) = readfile.ReadLine
            If Date.Compare(datearray(0).AddMonths(FreeMonth), Now) >= 1 Then
                Debug.WriteLine("OK")

            Else

                readfile.Close()
                fs.Close()
                ' Expiry writes the block marker, after which LicenceCheck answers only from the
                ' registration file.
                Dim sw As FileStream = New FileStream(LicFileBlock, FileMode.CreateNew)
                sw.Close()
                Return False
            End If
            readfile.Close()
            fs.Close()

            Return True
        End If

    End Function


End Class

Imports DevExpress.Xpo
Imports myPractice.Data
Imports PelvaRio

''' <summary>
''' Does the practice program's part: builds a small practice, puts the settings in place and
''' runs the jobs named on the command line in order, printing each result.
''' Settings come from the environment: CLAIMING_API_HOST (default http://127.0.0.1:8650/),
''' CLAIMING_CERT_THUMBPRINT, CLAIMING_ACCESS_METHOD (default Certificates).
''' </summary>
Public Module Program
    ''' <summary>
    ''' One practice is built per run, and every job on the command line works on it.
    ''' </summary>
    Private _practice As Practice
    ''' <summary>
    ''' Set by the claim jobs and read by status, view and the simulate jobs. If no claim job has
    ''' run earlier in the arguments, it is Nothing and those jobs fail. The failure is reported by
    ''' Main's catch.
    ''' </summary>
    Private _lastHistory As MedicareClaimHistory

    Public Sub Main(args As String())
        ' If() falls back to the default only when the variable is unset. A variable set to an
        ' empty value is kept as empty.
        Dim host = If(Environment.GetEnvironmentVariable("CLAIMING_API_HOST"), "http://127.0.0.1:8650/")
        PutSettings(host, If(Environment.GetEnvironmentVariable("CLAIMING_ACCESS_METHOD"), "Certificates"),
                    If(Environment.GetEnvironmentVariable("CLAIMING_CERT_THUMBPRINT"), ""))
        _practice = New Practice
        Dim i = 0
        ' "mbs" and "dva-schedule" take the next three arguments as site, user and password. For
        ' example, with "mbs s u p status", i moves from 0 to 4 and "status" runs next. If fewer
        ' than three follow, the index throws before i += 3 runs, so the leftover arguments are
        ' read as jobs.
        While i < args.Length
            Dim job = args(i)
            Console.WriteLine("== " & job)
            Try
                If job = "mbs" OrElse job = "dva-schedule" Then
                    Console.WriteLine(UpdateSchedule(job, args(i + 1), args(i + 2), args(i + 3)))
                    i += 3
                Else
                    Console.WriteLine(Run(job))
                End If
            Catch ex As Exception
                ' A failing job prints its message, and the loop carries on with the next
                ' argument.
                Console.WriteLine("failed: " & ex.Message)
            End Try
            i += 1
        End While
    End Sub

    Public Sub PutSettings(host As String, accessMethod As String, thumbprint As String)
        Using key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(MPLicense.Config.RegistryKey)
            key.SetValue("ClaimingAPIHost", host)
            key.SetValue("ClaimingTestHost", host & "v1/")
            key.SetValue("ClaimingComAccessMethod", accessMethod)
            key.SetValue("MedicareCertificateThumbPrint", thumbprint)
            key.SetValue("LocalDocumentFolder", IO.Path.Combine(IO.Path.GetTempPath(), "pelvario-documents"))
        End Using
        ' The folder path is read back from the registry just written, and the folder is created
        ' if it does not exist yet.
        IO.Directory.CreateDirectory(MPLicense.Config.GetRegistryValue("LocalDocumentFolder"))
    End Sub

    Private Function Run(job As String) As String
        Dim result As String = ""
        Select Case job
            Case "bulkbill", "medicare", "dva", "vaa"
                ' The parse ignores case, so "bulkbill" matches BulkBill.
                Dim payMethod = [Enum].Parse(GetType(PayMethod), job, True)
                Dim code = PelvaRio.Main.ProcessClaim(_practice.Payments(payMethod), result)
                ' A new unit of work sees only committed history rows. The last row is kept. When
                ' there are none, the earlier _lastHistory stays.
                Dim history As New XPCollection(Of MedicareClaimHistory)(New UnitOfWork)
                If history.Count > 0 Then _lastHistory = history(history.Count - 1)
                Return String.Format("{0}: {1}", code, result)
            Case "status"
                Return PelvaRio.Main.CheckStatus(_lastHistory.ClaimID, _lastHistory.MedicareClaimHistoryGUID, _lastHistory.AuthGroupID)
            Case "view"
                Return New ClaimDetails(_lastHistory.MedicareClaimHistoryGUID).ShowDialog().ToString
            Case "simulate-payment"
                Return PelvaRio.Main.SimulatePayment(_lastHistory.ClaimID, _lastHistory.AuthGroupID)
            Case "simulate-process"
                Return PelvaRio.Main.SimulateProcess(_lastHistory.ClaimID, _lastHistory.AuthGroupID)
            Case "verify-medicare", "verify-dva"
                Return Verify(If(job = "verify-dva", _practice.DVAPatient, _practice.MedicarePatient), job = "verify-dva")
            Case "provider-add"
                Return PelvaRio.Main.ProviderAdd(_practice.Provider)
            Case "provider-update"
                Return PelvaRio.Main.ProviderUpdate(_practice.Provider)
            Case "authgroups"
                Dim report = PelvaRio.Main.AuthGroupReport()
                Return String.Join(vbLf, report.items.Select(Function(g) String.Format("{0} {1} {2}: {3} provider(s)", g.id, g.minorID, g.name, g.providers.Count)))
            Case "whoami"
                Return WebMethods.WhoAmI(CertificateManager.GetCert(MPLicense.Config.GetRegistryValue("MedicareCertificateThumbPrint")))
            Case "test"
                ClaimingTest.Main()
                Return ""
        End Select
        Return "unknown job"
    End Function

    Private Function Verify(patient As Client, dva As Boolean) As String
        Dim request As New OPV(If(dva, "DVA", "Medicare")) With {.type = If(dva, "Verify:DVA", "Verify:Medicare")}
        With request.patient
            .dateOfBirth = Format(patient.DateOfBirth, "yyyy-MM-dd")
            .gender = patient.Gender
            .name.first = patient.FirstName
            .name.family = patient.LastName
            ' In a single-line If, everything after Else up to the end of the line belongs to
            ' Else. So the Medicare reference is set only for Medicare requests.
            If dva Then .dva.number = patient.DVANumber Else .medicare.number = patient.MedicareNo : .medicare.ref = CStr(patient.MedicareReferenceNumber)
        End With
        ' Only DVA requests pass the card type. Medicare passes an empty string, and the status
        ' block read below matches the kind of request.
        Dim reply = PelvaRio.Main.OPV(request, If(dva, patient.DVACardType, ""))
        Dim status = If(dva, reply.status.dva, reply.status.medicare)
        Return String.Format("{0}: {1}", status.code, status.message)
    End Function

    Private Function UpdateSchedule(job As String, site As String, user As String, password As String) As String
        ' The CType gives both branches of If the common type IUpdater.
        Dim updater As IUpdater = If(job = "mbs", CType(New MBSUpdater(site, user, password), IUpdater), New DVAUpdater(site, user, password))
        updater.Uow = New UnitOfWork
        AddHandler updater.ProgressUpdated, Sub(s) Console.WriteLine("  " & s)
        Console.WriteLine("  latest file: " & updater.CheckFileToImport())
        Console.WriteLine("  " & updater.MessageForUpdate())
        Dim result = updater.Process()
        ' The format arguments are evaluated left to right, so ImportedLines is read before
        ' UpdateItems runs.
        Return String.Format("{0}, {1} lines imported, {2} items updated", result, updater.ImportedLines, updater.UpdateItems())
    End Function
End Module

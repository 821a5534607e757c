Imports TALMEBEX.CodeController
Imports TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities
Imports TALMEBEX.LAClinicCountiesController.Interface.Services

Namespace LAClinicCountiesController

    ''' <summary>
    ''' Serves the local agencies of localagencies.tsv (ID, Name) and the clinics of clinics.tsv
    ''' (ID, LA_ID, Name, AltitudeCd); every clinic's LA_ID must name an agency of the file.
    ''' </summary>
    Public Class LocalAgencyService
        Implements ILocalAgencyService

        ''' <summary>
        ''' Both files are read through ReferenceDataFile with this folder name.
        ''' </summary>
        Private Const DataFolder As String = "LAClinicCountiesController"

        ''' <summary>
        ''' Keyed by ID; Dictionary.Add throws on a key it already holds, so a file that repeats an
        ''' ID stops the constructor.
        ''' </summary>
        Private ReadOnly _localAgencies As New Dictionary(Of Guid, cLocalAgency)
        Private ReadOnly _clinics As New Dictionary(Of Guid, cClinicList)

        ''' <summary>
        ''' The agencies are loaded first because each clinic row is checked against them; with the
        ''' loops swapped, every clinic would fail as naming an unknown agency.
        ''' </summary>
        Public Sub New()
            Dim agencies As New ReferenceDataFile(DataFolder, "localagencies.tsv")
            For Each row As Dictionary(Of String, String) In agencies.Rows
                Dim id As Guid = agencies.Identifier(row, "ID").Value
                _localAgencies.Add(id, New cLocalAgency(id))
            Next
            Dim clinics As New ReferenceDataFile(DataFolder, "clinics.tsv")
            For Each row As Dictionary(Of String, String) In clinics.Rows
                Dim laId As Guid = clinics.Identifier(row, "LA_ID").Value
                ' A clinic whose agency is not loaded stops the whole load, so every clinic that
                ' is served has an agency that GetLocalAgency finds.
                If Not _localAgencies.ContainsKey(laId) Then
                    Throw New IO.InvalidDataException("clinics.tsv: the clinic " & clinics.Text(row, "Name") & " names the unknown local agency " & laId.ToString() & ".")
                End If
                ' The clinic's own ID is read only after its agency has passed the check.
                _clinics.Add(clinics.Identifier(row, "ID").Value, New cClinicList(laId, clinics.Text(row, "AltitudeCd")))
            Next
        End Sub

        ''' <summary>
        ''' TryGetValue leaves clinic as Nothing when the ID is not a key, which gives the Nothing
        ''' that an unknown ID returns.
        ''' </summary>
        Public Function GetClinic(ByVal clinicId As Guid) As cClinicList Implements ILocalAgencyService.GetClinic
            Dim clinic As cClinicList = Nothing
            _clinics.TryGetValue(clinicId, clinic)
            Return clinic
        End Function

        ''' <summary>
        ''' Works like GetClinic: an unknown ID leaves agency as Nothing.
        ''' </summary>
        Public Function GetLocalAgency(ByVal localAgencyId As Guid) As cLocalAgency Implements ILocalAgencyService.GetLocalAgency
            Dim agency As cLocalAgency = Nothing
            _localAgencies.TryGetValue(localAgencyId, agency)
            Return agency
        End Function

    End Class

End Namespace

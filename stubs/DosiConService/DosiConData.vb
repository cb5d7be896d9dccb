' Stands in for the dosimetry SOAP service (GkSstServerService): the service's own data, held in
' the proxy's DTO types and kept in an XML file that is read at start and written on every change.
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports NormeNia.DosiCon

<XmlRoot("DosiConData")>
Public Class DosiConData

    ' Basic auth: the client sends the lower-case MD5 hex of this password.
    Public User As String
    Public Password As String
    Public ServerVersion As String
    ' Rows per page of the paged lists.
    Public PageSize As Integer = 100
    ' New employee numbers: this 2-character prefix and a running number.
    Public EmployeeNumberPrefix As String = "MA"

    ' Company pairs between which dosimeters may be switched (canSwitchDosimeters).
    <XmlArrayItem("pair")> Public SwitchableCompanies As New List(Of CompanyPair)
    <XmlArrayItem("company")> Public Companies As New List(Of companyDTO)
    <XmlArrayItem("employee")> Public Employees As New List(Of employeeDTO)
    ' Every dosimeter shipped to the companies; its state tells whether it is available.
    <XmlArrayItem("dosimeter")> Public Dosimeters As New List(Of shippedDosimeterDTO)
    <XmlArrayItem("result")> Public Results As New List(Of measurementResultDTO)
    <XmlArrayItem("nuclide")> Public Nuclides As New List(Of nuclideDTO)
    <XmlArrayItem("citizenship")> Public Citizenships As New List(Of citizenshipDTO)

    <XmlIgnore> Public FileName As String

    Public Shared Function Load(ByVal sFile As String) As DosiConData
        Dim oData As DosiConData
        Using oStream As New FileStream(sFile, FileMode.Open, FileAccess.Read)
            oData = CType(New XmlSerializer(GetType(DosiConData)).Deserialize(oStream), DosiConData)
        End Using
        oData.FileName = sFile
        Return oData
    End Function

    Public Sub Save()
        Dim sTemp As String = FileName & ".tmp"
        Using oWriter As XmlWriter = XmlWriter.Create(sTemp, New XmlWriterSettings With {.Indent = True})
            oWriter.WriteComment(" Stands in for the dosimetry SOAP service: its data (read by DosiConService.exe at start, written back on every change). ")
            Call New XmlSerializer(GetType(DosiConData)).Serialize(oWriter, Me)
        End Using
        File.Copy(sTemp, FileName, True)
        File.Delete(sTemp)
    End Sub

End Class

Public Class CompanyPair
    <XmlAttribute> Public Source As Long
    <XmlAttribute> Public Target As Long
End Class

''' <summary>
''' Keeps a DataSet and a file path, and moves the DataSet to and from that XML file. FileName must
''' be set before either call. Reading loads into the existing DataSet without clearing it first.
''' Writing includes the schema, so a later Auto read can rebuild the column types. Both return
''' False and put the exception message in sError instead of throwing.
''' </summary>
Public Class clsXML

    Public m_FileName As String
    Public m_DataSet As New DataSet

    Public Property ds() As DataSet
        Get
            Return m_DataSet
        End Get
        Set(ByVal Value As DataSet)
            m_DataSet = Value
        End Set
    End Property
    Public Property FileName() As String
        Get
            Return m_FileName
        End Get
        Set(ByVal Value As String)
            m_FileName = Value
        End Set
    End Property

    Function ReadDataSet(ByRef sError As String) As Boolean
        Try
            m_DataSet.ReadXml(m_FileName, XmlReadMode.Auto)
            ReadDataSet = True
        Catch ex As Exception
            sError = ex.Message
            ReadDataSet = False
        End Try
    End Function
    Function WriteDataSet(ByRef sError As String) As Boolean
        Try
            m_DataSet.WriteXml(m_FileName, XmlWriteMode.WriteSchema)
            WriteDataSet = True
        Catch ex As Exception
            sError = ex.Message
            WriteDataSet = False
        End Try
    End Function
End Class

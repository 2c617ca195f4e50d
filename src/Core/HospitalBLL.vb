Imports System.Data
Imports Cylaza.Mediware.CAS.Domain

Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>The hospital's own row.</summary>
    Public Class HospitalBLL
        ''' <summary>
        ''' Where runs inside the first argument, and VB evaluates arguments left to right, so
        ''' values.ToArray() already holds each criteria item's value. An empty Criteria adds no
        ''' WHERE and returns every row.
        ''' </summary>
        Public Function Retrieve(ByVal criteria As Criteria) As List(Of HospitalDto)
            Dim values As New List(Of Object)
            Dim hospitals As New List(Of HospitalDto)
            For Each row As DataRow In GetTable("SELECT MH_CODE FROM HOSPITAL" & Where(criteria, values), values.ToArray()).Rows
                hospitals.Add(New HospitalDto With {.HospitalCode = row("MH_CODE").ToString()})
            Next
            Return hospitals
        End Function
    End Class

    ''' <summary>The hospitals of the group, each with its own portal settings.</summary>
    Public Class MultiHospitalBLL
        Public Function RetrieveAsDt(ByVal criteria As Criteria) As DataTable
            Dim values As New List(Of Object)
            ' The values list starts empty, so the criteria items are numbered from @p0, and ORDER
            ' BY follows whatever WHERE clause comes back.
            Return GetTable("SELECT MH_CODE AS MH_Code, MHC_NAME AS MultiHospitalName FROM MULTIHOSPITAL" & Where(criteria, values) & " ORDER BY MHC_NAME", values.ToArray())
        End Function
    End Class

    Public Class DoctorBLL
        ''' <summary>The doctors whose name holds filter.</summary>
        Public Function RetrieveAsDt(ByVal criteria As Criteria, ByVal filter As String) As DataTable
            ' The name pattern sits at index 0 to match the fixed condition @p0, so Where numbers
            ' criteria items from @p1. For example, one item (ACTIVE, =, Y, blank) gives WHERE
            ' DOC_NAME LIKE @p0 AND ACTIVE = @p1.
            Dim values As New List(Of Object) From {Holding(filter)}
            Return GetTable("SELECT DO_CODE AS DoCode, DOC_NAME AS DocName FROM DOCTOR" & Where(criteria, values, "DOC_NAME LIKE @p0") & " ORDER BY DOC_NAME", values.ToArray())
        End Function

        ''' <summary>The doctors who work at hospital mhCode.</summary>
        Public Function GetMultiHospitalDoctors(ByVal criteria As Criteria, ByVal mhCode As String) As DataTable
            ' Numbering works as in RetrieveAsDt: mhCode is @p0 and criteria items start at @p1.
            ' An empty mhCode is sent as NULL, so the join then finds no doctor.
            Dim values As New List(Of Object) From {mhCode}
            Return GetTable("SELECT D.DO_CODE AS DoCode, D.DOC_NAME AS DocName FROM DOCTOR D JOIN DOCTORHOSPITAL H ON H.DO_CODE = D.DO_CODE" &
                            Where(criteria, values, "H.MH_CODE = @p0") & " ORDER BY D.DOC_NAME", values.ToArray())
        End Function
    End Class

End Namespace

Imports CylazaFx40.Mediware.CAS.Core.Utils

Namespace CylazaFx40.Mediware.CAS.Domain.FrontDesk

    ''' <summary>Finds patients for the front desk.</summary>
    Public Class Patient

        ' One row a patient, under the column names that the Patient Search grids bind.
        Private Const SearchSql As String =
            "SELECT P.PT_NO, S.SAL_NAME AS Salutation, P.PTC_PTNAME, P.PTC_SEX, P.PTD_DOB, P.PTC_ADDRESS AS PtAddress, " &
            "P.PTC_LOPHONE, P.PTC_MOBILE, P.PTC_EMAIL, P.PTC_NATIONALITY, P.PTC_CIVILCARDNO, " &
            "P.PTC_LOCALADDRESS AS PtLocalAddress, P.PTC_EMPLOYEENO AS EmployeeID, P.PTC_BLOODGROUP AS BLOODGROUP, " &
            "OC.OCC_NAME AS Occupation, RL.REL_NAME AS Religion, RG.REG_NAME AS Region, " &
            "(SELECT V.VS_DOCTOR FROM VISIT V WHERE V.PT_NO = P.PT_NO ORDER BY V.VS_DATE DESC LIMIT 1) AS LastVisitedDoctor, " &
            "P.PTC_PTTYPE AS pttype, P.PTC_PTFLAG, O.ORG_NAME AS ORGANISATION, P.PTC_GUARDIAN AS Guardian " &
            "FROM PATIENT P LEFT JOIN SALUTATION S ON S.SAL_ID = P.SAL_ID " &
            "LEFT JOIN ORGANISATION O ON O.ORG_ID = P.ORG_ID LEFT JOIN REGION RG ON RG.REG_ID = P.REG_ID " &
            "LEFT JOIN RELIGION RL ON RL.REL_ID = P.REL_ID LEFT JOIN OCCUPATION OC ON OC.OCC_ID = P.OCC_ID " &
            "WHERE 1 = 1"

        ''' <summary>The patients that match every criterion given: a text matches a part of the stored
        ''' value, an id the master row; an empty criterion matches all.</summary>
        Public Shared Function Search(patientNo As String, name As String, phone As String, salutationId As String,
                                      address As String, mobile As String, nationalId As String, nationality As String,
                                      email As String, employeeNo As String, organisationId As String,
                                      regionId As String, religionId As String, occupationId As String) As DataTable
            ' SearchSql ends in WHERE 1 = 1 so every filter can begin with AND, whichever criteria
            ' are filled. The values list grows in step with the placeholders written.
            Dim sql As New StringBuilder(SearchSql)
            Dim values As New List(Of Object)
            ' Text criteria become substring matches: '%' || @pN || '%' joins the wildcards around
            ' the parameter, so the typed value is never spliced into the SQL. A % or _ in the
            ' value still acts as a LIKE wildcard.
            Filter(sql, values, "P.PT_NO LIKE '%' || {0} || '%'", patientNo)
            Filter(sql, values, "P.PTC_PTNAME LIKE '%' || {0} || '%'", name)
            Filter(sql, values, "P.PTC_LOPHONE LIKE '%' || {0} || '%'", phone)
            ' Id criteria are compared for equality with the foreign key, so a blank list choice
            ' adds no condition and leaves that list unfiltered.
            Filter(sql, values, "P.SAL_ID = {0}", salutationId)
            Filter(sql, values, "P.PTC_ADDRESS LIKE '%' || {0} || '%'", address)
            Filter(sql, values, "P.PTC_MOBILE LIKE '%' || {0} || '%'", mobile)
            Filter(sql, values, "P.PTC_CIVILCARDNO LIKE '%' || {0} || '%'", nationalId)
            Filter(sql, values, "P.PTC_NATIONALITY LIKE '%' || {0} || '%'", nationality)
            Filter(sql, values, "P.PTC_EMAIL LIKE '%' || {0} || '%'", email)
            Filter(sql, values, "P.PTC_EMPLOYEENO LIKE '%' || {0} || '%'", employeeNo)
            Filter(sql, values, "P.ORG_ID = {0}", organisationId)
            Filter(sql, values, "P.REG_ID = {0}", regionId)
            Filter(sql, values, "P.REL_ID = {0}", religionId)
            Filter(sql, values, "P.OCC_ID = {0}", occupationId)
            ' ORDER BY is appended only after all the filters, since it must follow the WHERE
            ' clause.
            Return DataAccess.GetTable(sql.Append(" ORDER BY P.PT_NO").ToString(), values.ToArray())
        End Function

        Private Shared Sub Filter(sql As StringBuilder, values As List(Of Object), condition As String, value As String)
            ' A null or empty value skips the criterion entirely, adding neither SQL text nor a
            ' value.
            If String.IsNullOrEmpty(value) Then Return
            ' The condition goes through AppendFormat, so it may hold no braces other than {0}.
            sql.Append(" AND ").AppendFormat(condition, "@p" & values.Count)
            values.Add(value)
        End Sub

    End Class

End Namespace

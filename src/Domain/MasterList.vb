Imports CylazaFx40.Mediware.CAS.Core.Utils

Namespace CylazaFx40.Mediware.CAS.Domain.Master

    ''' <summary>The master lists that the front desk chooses from, each as ID and NAME.</summary>
    Public Class MasterList

        ''' <summary>
        ''' Each list comes back as ID and NAME columns through DataAccess.GetTable, with no
        ''' parameters. Salutations alone are ordered by their id rather than by name.
        ''' </summary>
        Public Shared Function GetSalutations() As DataTable
            Return DataAccess.GetTable("SELECT SAL_ID AS ID, SAL_NAME AS NAME FROM SALUTATION ORDER BY SAL_ID")
        End Function

        ''' <summary>
        ''' Ordered by name, so the rows come alphabetically whatever their ids are. The region,
        ''' religion and occupation lists below follow the same pattern.
        ''' </summary>
        Public Shared Function GetOrganisations() As DataTable
            Return DataAccess.GetTable("SELECT ORG_ID AS ID, ORG_NAME AS NAME FROM ORGANISATION ORDER BY ORG_NAME")
        End Function

        Public Shared Function GetRegions() As DataTable
            Return DataAccess.GetTable("SELECT REG_ID AS ID, REG_NAME AS NAME FROM REGION ORDER BY REG_NAME")
        End Function

        Public Shared Function GetReligions() As DataTable
            Return DataAccess.GetTable("SELECT REL_ID AS ID, REL_NAME AS NAME FROM RELIGION ORDER BY REL_NAME")
        End Function

        Public Shared Function GetOccupations() As DataTable
            Return DataAccess.GetTable("SELECT OCC_ID AS ID, OCC_NAME AS NAME FROM OCCUPATION ORDER BY OCC_NAME")
        End Function

    End Class

End Namespace

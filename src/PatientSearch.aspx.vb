Imports System.Web.UI
Imports System.int32
Imports System.Web.Script.Serialization
Imports CylazaFx40.Mediware.CAS.Core.CasEnum
Imports CylazaFx40.Mediware.CAS.Core.ApplicationException
Imports CylazaFx40.Mediware.CAS.Domain.Master
Imports CylazaFx40.Mediware.CAS.Domain.General
Imports CylazaFx40.Mediware.CAS.Domain
Imports CylazaFx40.Mediware.CAS.Domain.FrontDesk
Imports CylazaFx40.Mediware.CAS.Core.Utils
Imports CylazaFx40.Mediware.CAS.Domain.Billing


Partial Class FrontDesk_PatientSearch
    Inherits System.Web.UI.Page

End Class

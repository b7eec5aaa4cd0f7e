''' <summary>
''' Holds one shared, module-wide reference per screen type, so any code in the project can reach a
''' given instance by its field name without qualification; every field starts as Nothing, and
''' checking a field for Nothing before using it avoids a NullReferenceException.
''' </summary>
Module GlobalForms
    'DATA ENTRY
    Public FMain As Main
    ''' <summary>
    ''' FQueries holds a QueryPage, while FPreQueries holds a separate QueryBrowser, so the two can
    ''' be set and cleared independently.
    ''' </summary>
    Public FQueries As QueryPage
    Public FPreQueries As QueryBrowser
    Public FTableFields As TableFieldViewer
    Public FReports As ReportPage
    Public FLists As ListPage
    Public FSelectForm As SelectForm
    Public FStart As StartPage
    Public FFacilityExplorer As FacilityExplorer
    Public FFacilityFilter As FacilityFilter
    Public FFind As Find
    Public GProgress As ProgressBar
    Public SSQLMDI As SQLMDI
    Public SSQLBrowser As SQLBrowser
    Public GLog As ImportLog

    'AEDE
    Public ADENewRecord As adeNewAreaRecord
    Public ADEAreaDataEntry As AreaDataEntry
    Public AAreawideExplorer As AreawideExplorer
    Public AAreawideFilter As AreaFilter
    Public ASettings As adeSettings
    Public ADEAreaProcessSub As adeProcess
    Public ADEAreaEmissionAll As adeEmissionAll
    Public ADEAreaEmissionSub As adeEmission
    Public ADENewEmission As adeNewEmissionRecord

    'RDE
    Public RDENewRecord As rdeNewReceptor
    Public RDERecDataEntry As RecDataEntry
    Public RReceptorExplorer As ReceptorExplorer
    Public RReceptorFilter As ReceptorFilter
    ''' <summary>
    ''' The numbered KML import field and the unnumbered one below have different types and hold
    ''' separate instances.
    ''' </summary>
    Public RDEImportKML2 As rdeKMLImport2
    Public RDEImportKML As rdeKMLImport
    Public RDEKMLSelect As rdeKMLSelectLocation
    Public RSettings As rdeSettings
    Public RDERecDataEntrySub As rdeReceptorSub

    'FDE
    Public FDEKMLSelect As fdeKMLGetLocation
    Public FDEKMLSelectPoly As fdeKMLGetPolygon
    Public FDEFacDataEntry As FacDataEntry
    Public FDEFacSettings As fdeSettings
    Public FEmissionReport As EmissionReport
    Public FDENewRecord As fdeNewFacRecord
    Public FDEFacNewSupRecord As fdeNewSupRecord
    Public FfacByCOABDIS As FacilitiesByCOABDIS
    Public FfacByRange As FacilitiesByRange
    Public FDEFacNewEmissionRecord As fdeNewEmissionRecord
    Public FDEFacEmissionAll As fdeEmissionsAll
    Public FDEFacNewRelease As fdeNewRelease
    Public FDEFacReleaseSub As fdeReleaseSub
    Public FDEFacSUP As fdeSupplementalSub
    Public FDEFacNewDevice As fdeNewDevice
    Public FDEFacDeviceSub As fdeDeviceSub
    Public FDEFacProcess As fdeProcess
    Public FDEFacProcessSub As fdeProcessSub
    Public FDEFacEmissionCriteria As fdeEmissionsCriteria
    ''' <summary>
    ''' Despite its shorter name, this field is typed fdeEmissionsToxics, next to the criteria field
    ''' above.
    ''' </summary>
    Public FDEFacEmission As fdeEmissionsToxics
    Public FDEFacEmissionSub As fdeEmissionsSub
    Public FDEFacExcess As fdeExcess
    Public FDEFacBLDGPROPSub As fdeBuildingPropertySub
    Public FDEFacBLDGPROP As fdeBuildingProp
    Public FDEFacChangeKeysAll As fdeChangeKeyFieldsAll
    Public FDEFacNewProcess As fdeNewProcessRecord

    'EXPORT
    Public EXPORTtoHARPDB As ExportDataViaHARPDatabase
    Public EXPORTtoTRA As ExportDataToCEIDARSTraFile

    'QA/QC
    Public FQAReport As QAReport

    'PRIORITIZATION
    Public FPrioritization As Priority

End Module

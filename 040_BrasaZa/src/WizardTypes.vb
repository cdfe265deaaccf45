''' <summary>
''' What LocalDataSourceQueryWizard is opened for: a whole local data source with its SQL, or only a
''' connection (ending on the tables page or on the database page).
''' </summary>
Public Enum WizardTypes
    LocalDataSourceQuery
    GetConnectionWithSelectTable
    GetConnectionNoSelectTable
End Enum

''' <summary>
''' Data set of the main form: the load job merges each table that DBF reads into it.
''' </summary>
Public Class DSMigrador
    Inherits DataSet

End Class

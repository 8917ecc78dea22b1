''' <summary>
''' Adds no members; all of its behavior comes from tblDriverRow_Base.
''' </summary>
Public Class tblDriverRow
    Inherits tblDriverRow_Base


End Class

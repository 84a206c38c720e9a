Imports Framework.Data

''' <summary>
''' Adds no members; all settings behaviour comes from BaseProjectSettings.
''' </summary>
Public Class ProjectSettings   'Don't change this line.
    Inherits BaseProjectSettings 'Don't change this line.

End Class

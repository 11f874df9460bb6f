''' <summary>
''' Asks for the library address before a template file is stored: the same dialog as
''' Form_fingeradd.
''' </summary>
Public Class useradd
    Inherits Form_fingeradd
End Class

''' <summary>
''' Stands in for the licence manager dialog, which works over a licensing library that is not to
''' be had here. Without that library no key can be checked and no licence is ever held, so
''' CheckLicStatus always refuses and the dialog only says so.
''' </summary>
Public Class DORMELIA_Licence_Manager

    ''' <summary>
    ''' Set while a refused command shows the dialog, so the library would not also ask a network
    ''' licence server; ChangedServer marks that the server was changed in the dialog.
    ''' </summary>
    Public Shared SuppressNetworkLicCheck As Boolean = False
    Public Shared SuppressNetworkLicCheckChangedServer As Boolean = False

    ''' <summary>
    ''' True only while the library runs an evaluation licence, which it never does here.
    ''' </summary>
    Public evalmode As Boolean = False

    Public Function CheckLicStatus() As Boolean
        Label_status.Text = "No licence was found. The licensing library is not installed, so this copy cannot be licensed."
        Return False
    End Function

End Class

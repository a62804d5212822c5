' Declares the public AccountDataEntryUC class with the cslib namespace imported.
Imports valmemex.cslib
Public Class AccountDataEntryUC

End Class

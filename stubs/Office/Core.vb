' Stand-in for Microsoft.Office.Core (the Office shared library): the one value the code sets on the
' Word and Excel stand-ins' FileValidation, which they only keep.
Namespace Microsoft.Office.Core

    Public Enum MsoFileValidationMode
        msoFileValidationSkip = 1
    End Enum

End Namespace

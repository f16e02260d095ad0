''' <summary>
''' Validator of the older subscription keys starting with "OMP" (Main.6/8/10). Its key scheme is not in
''' the files either, so it refuses every key as OMProKeyValidation does, with the same message.
''' </summary>
Public Class OMPartialKeyValidation
    Inherits OMProKeyValidation
End Class

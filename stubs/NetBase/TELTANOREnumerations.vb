' Stand-in for the maker's framework enumerations: the form data modes and status strip modes.
' (The designer and control enumerations are in stubs/GUI.)
Namespace TELTANORSystem.ConstantsAndStructures
    Partial Public Class TELTANOREnumerations

        ''' <summary>The mode a data form is in; Add and Update each have two names.</summary>
        Public Enum DATA_FORM_MODE
            Query
            ADD_MODE
            UPDATE_MODE
            FormDisplay
            MODIFY_ENABLED
            DataModeAdd = ADD_MODE
            DataModeUpdate = UPDATE_MODE
        End Enum

        Public Enum TELTANORStatusStripMode
            SingleMode
            TransactionalPartialChildren
            OpaqueStatusStrip
        End Enum

    End Class
End Namespace

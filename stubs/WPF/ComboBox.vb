' Stand-in for WPF's ComboBox type only (WPF doesn't run here): Mono loads every method
' signature of a generic class on first use, and the masterfile cache's district classes carry
' uncalled overloads that name this type. The program's start hands this assembly to the runtime
' when it asks for PresentationFramework. Friend, so the compiler still binds the real reference.
Namespace System.Windows.Controls
    Friend Class ComboBox
    End Class
End Namespace

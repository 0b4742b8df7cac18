' Stands in for DevExpress (DevExpress.Data): the arguments of GridView.SelectionChanged.
Namespace DevExpress.Data

    Public Class SelectionChangedEventArgs
        Inherits EventArgs
    End Class

    Public Delegate Sub SelectionChangedEventHandler(sender As Object, e As SelectionChangedEventArgs)

End Namespace

Namespace rssReader
Partial Class rssDataDataSet
    Partial Public Class rssDataDataTable

    End Class

End Class
End Namespace

Partial Public Class MetricThreads
End Class

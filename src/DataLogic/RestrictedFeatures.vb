Namespace Passwordstate

    Public Class RestrictedFeatures

        ' True when the feature is allowed, False when it is restricted.
        Public Shared Function QueryRestrictedFeature(featureName As String) As Boolean
            Return CBool(Common.ExecuteScalar("SELECT Allowed FROM RestrictedFeatures WHERE FeatureName = @FeatureName", "@FeatureName", featureName))
        End Function

    End Class

End Namespace

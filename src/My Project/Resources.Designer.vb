Namespace My.Resources

    ''' <summary>Strings of My Project\Resources.resx.</summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("Syvoza.slCommun.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property NomDeviseCourt() As String
            Get
                Return ResourceManager.GetString("NomDeviseCourt")
            End Get
        End Property

        Friend ReadOnly Property Txt0VilleCheque1DateCheque() As String
            Get
                Return ResourceManager.GetString("Txt0VilleCheque1DateCheque")
            End Get
        End Property

        Friend ReadOnly Property TxtErreurDeConnexionALImprimanteTicket() As String
            Get
                Return ResourceManager.GetString("TxtErreurDeConnexionALImprimanteTicket")
            End Get
        End Property

        Friend ReadOnly Property TxtErreurDImpression() As String
            Get
                Return ResourceManager.GetString("TxtErreurDImpression")
            End Get
        End Property

        Friend ReadOnly Property TxtErreurDImpressionSurLePort10VerifiezQueLImprimanteEstBienConnecteeSurCePort02() As String
            Get
                Return ResourceManager.GetString("TxtErreurDImpressionSurLePort10VerifiezQueLImprimanteEstBienConnecteeSurCePort02")
            End Get
        End Property

        Friend ReadOnly Property TxtErrorImpossibleDEnvoyerLOrdreDOuvertureDeTiroirCaisseALImprimanteTicket() As String
            Get
                Return ResourceManager.GetString("TxtErrorImpossibleDEnvoyerLOrdreDOuvertureDeTiroirCaisseALImprimanteTicket")
            End Get
        End Property

        Friend ReadOnly Property TxtSousTotal() As String
            Get
                Return ResourceManager.GetString("TxtSousTotal")
            End Get
        End Property

        Friend ReadOnly Property TxtTotalHT() As String
            Get
                Return ResourceManager.GetString("TxtTotalHT")
            End Get
        End Property

        Friend ReadOnly Property TxtTotalLowercase() As String
            Get
                Return ResourceManager.GetString("TxtTotalLowercase")
            End Get
        End Property

        Friend ReadOnly Property TxtTotalTTC() As String
            Get
                Return ResourceManager.GetString("TxtTotalTTC")
            End Get
        End Property

        Friend ReadOnly Property TxtVerifiezQueLImprimanteEstBrancheeSurLePort0EtQuElleEstAllumee() As String
            Get
                Return ResourceManager.GetString("TxtVerifiezQueLImprimanteEstBrancheeSurLePort0EtQuElleEstAllumee")
            End Get
        End Property

        Friend ReadOnly Property TxtVerifiezQuElleEstBienConnecteeAuTiroirCaisse() As String
            Get
                Return ResourceManager.GetString("TxtVerifiezQuElleEstBienConnecteeAuTiroirCaisse")
            End Get
        End Property
    End Module
End Namespace

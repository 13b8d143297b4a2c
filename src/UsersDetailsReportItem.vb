' Holds one row of a users-details report that Newtonsoft.Json fills through the
' JsonProperty-mapped properties, and pairs each raw value with a display string. The display
' strings are worked out inside the setters from shared lookups in mGeneral: the users dictionary,
' the permissioned policy dictionaries and the logged dealer's generic policy. Those lookups must
' be loaded before an item is filled, or the display strings keep their defaults. Two policy names
' depend on two inputs each (user type plus policy id), so both setters recompute them, and
' whichever is assigned last settles the result.
Imports Telerik.WinControls.Data
Imports System.ComponentModel
Imports Newtonsoft.Json

Public Class UsersDetailsReportItem : Implements IDisposable
    Private _ignoreliquidation As Boolean
    Private _liquidated As Boolean
    Private _isDemo As Boolean
    Private _isMultiSession As Boolean
    Private _isValidateMoneyBeforeEntry As Boolean
    Private _isValidateMoneyBeforeClose As Boolean
    Private _termsAccepted As Boolean
    Private _locked As Boolean

    Private _userId As Long
    Private _currenciesPoliciesID As Long
    Private _genericPoliciesID As Long
    Private _roboDealerPoliciesID As Long
    Private _accountCopierPoliciesID As Long
    Private _UserAgentCommissionPolicyAccountDTOS As List(Of UserAgentCommissionPolicyAccountDTOS)
    Private _createdBy As Long

    Private _tradingType As General.TradingType_Enum

    Private _openDate As DateTime
    Private _formattedDateTime As String

    Private _termsAcceptedDate As DateTime
    Private _userType As General.UsersTypes_Enum
    Private _email As String
    Private _mobile As String

    Private _telephonePass As String
    Private _firstName As String
    Private _lastName As String
    Private _userName As String

    ''' <summary>
    ''' Scale factors that the UserId setter derives as fractions, for example 0.5 for 50. Both
    ''' start at 1, and PercentageValue reads secondPercentageVal.
    ''' </summary>
    Private firstPercentageVal As Decimal = 1
    Private secondPercentageVal As Decimal = 1
    ''' <summary>
    ''' Resource default shown until the UserId setter finds the user's parent in the users
    ''' dictionary.
    ''' </summary>
    Private _Parent As String = My.Resources.GeneralStrings.NoPrivNode
    Private _FormattedTermsAcceptedDate As String

    Private _StringCreatedByName As String = My.Resources.GeneralStrings.NoPrivNode
    Private _Country As String
    Private _AccountId As Long
    Private _BlockTradeSeconds As String
    Private _StringTradingType As String

    ''' <summary>
    ''' Currency and generic names start as NoPrivPolicy, and a missed lookup leaves them unchanged.
    ''' Robo dealer, account copier and agent commission names start as NotAssigned, and a missed
    ''' robo or copier lookup overwrites them with NoPrivPolicy.
    ''' </summary>
    Private _StringCurrenciesPolicyName As String = My.Resources.GeneralStrings.NoPrivPolicy
    Private _StringGenerecPolicyName As String = My.Resources.GeneralStrings.NoPrivPolicy
    Private _StringRoboDealerPolicyName As String = My.Resources.GeneralStrings.NotAssigned
    Private _StringAccountCopierPolicyName As String = My.Resources.GeneralStrings.NotAssigned
    Private _StringAgentCommissionPolicyName As String = My.Resources.GeneralStrings.NotAssigned
    ''' <summary>
    ''' Yes/No display strings stay Nothing until the matching Boolean setter runs at least once.
    ''' </summary>
    Private _StringIgnoreLiquidation As String
    Private _StringLiquidated As String
    Private _StringIsDemo As String
    Private _StringIsMultiSession As String
    Private _StringValidateMoneyBeforeEntry As String
    Private _StringValidateMoneyBeforeClose As String
    Private _StringTermsAccepted As String
    Private _StringLocked As String


    <JsonProperty("userId")> Public Property UserId() As Long
        Get
            Return _userId
        End Get
        Set(ByVal value As Long)
            ' Assigning the id already held does nothing, so on a new item an incoming id of 0
            ' leaves Parent and the percentage factors at their defaults.
            If value = _userId Then Exit Property
            _userId = value
            If mGeneral.usersDictionary Is Nothing Then
                Exit Property
            Else

                ' For an id absent from the dictionary, Parent keeps its current text and both
                ' factors stay as they were (1 on a new item).
                If Not mGeneral.usersDictionary.ContainsKey(_userId) Then Exit Property

                ' The parent's node name is used only when the parent id is itself a key in the
                ' dictionary; otherwise the row shows the NoPrivNode resource text.
                If mGeneral.usersDictionary.ContainsKey(mGeneral.usersDictionary(_userId).ParentId) Then
                    Parent = mGeneral.GetUserNodeName(mGeneral.usersDictionary(_userId).ParentId, False, False)

                Else
                    Parent = My.Resources.GeneralStrings.NoPrivNode
                End If
                ' Without a logged dealer policy, the percentage factors are left untouched.
                If mGeneral.loggedDealerGenericPolicy Is Nothing Then Exit Property
                ' The first permission that is true wins, and each picks a pair of adjacent
                ' levels. Example: CanControlPercentage1 false, CanControlPercentage2 true,
                ' PercentageLevel1 = 80, PercentageLevel2 = 50 gives firstPercentageVal 0.8 and
                ' secondPercentageVal 0.5, so Percentage shows 50 with %.
                If mGeneral.loggedDealerGenericPolicy.CanControlPercentage1 Then
                    firstPercentageVal = 1
                    secondPercentageVal = mGeneral.usersDictionary(_userId).PercentageLevel1 / 100
                ElseIf mGeneral.loggedDealerGenericPolicy.CanControlPercentage2 Then
                    firstPercentageVal = mGeneral.usersDictionary(_userId).PercentageLevel1 / 100
                    secondPercentageVal = mGeneral.usersDictionary(_userId).PercentageLevel2 / 100
                ElseIf mGeneral.loggedDealerGenericPolicy.CanControlPercentage3 Then
                    firstPercentageVal = mGeneral.usersDictionary(_userId).PercentageLevel2 / 100
                    secondPercentageVal = mGeneral.usersDictionary(_userId).PercentageLevel3 / 100
                ElseIf mGeneral.loggedDealerGenericPolicy.CanControlPercentage4 Then
                    firstPercentageVal = mGeneral.usersDictionary(_userId).PercentageLevel3 / 100
                    secondPercentageVal = mGeneral.usersDictionary(_userId).PercentageLevel4 / 100
                Else 'This is only case of first login (Admin can control everything)
                    ' Level 4 is used only when EnablePercentageFeature is on, else 1.
                    ' secondPercentageVal becomes 0, so Percentage shows 0 in this branch.
                    firstPercentageVal = IIf(mGeneral.EnablePercentageFeature, mGeneral.usersDictionary(_userId).PercentageLevel4 / 100, 1)
                    secondPercentageVal = 0

                End If

            End If
        End Set
    End Property
    Public Property Parent() As String
        Get
            Return _Parent
        End Get
        Set(ByVal value As String)
            _Parent = value
        End Set
    End Property
    <JsonProperty("createdBy")> Public Property CreatedById() As Long
        Get
            Return _createdBy
        End Get
        Set(ByVal value As Long)
            ' Same early exit as UserId: an unchanged or default creator id leaves
            ' StringCreatedByName at NoPrivNode.
            If value = _createdBy Then Exit Property
            _createdBy = value
            If mGeneral.usersDictionary Is Nothing Then Exit Property
            If Not mGeneral.usersDictionary.ContainsKey(_createdBy) Then Exit Property ' fix to not crash when sending ticket from old account.
            ' The display name is the creator's position text from CreatedByType, keyed by its
            ' user type id, followed directly by its username with no separator added here.
            Dim tempCreatedByPosition As String = mGeneral.CreatedByType(mGeneral.usersDictionary(_createdBy).UserTypeId)
            StringCreatedByName = tempCreatedByPosition & mGeneral.usersDictionary(_createdBy).GetUsername
        End Set
    End Property

    Public Property FormattedTermsAcceptedDate() As String
        Get
            Return _FormattedTermsAcceptedDate
        End Get
        Set(ByVal value As String)
            _FormattedTermsAcceptedDate = value
        End Set
    End Property
    Public Property StringCreatedByName() As String
        Get
            Return _StringCreatedByName
        End Get
        Set(ByVal value As String)
            _StringCreatedByName = value
        End Set
    End Property
    <JsonProperty("termsAcceptedDate")> Public Property TermsAcceptedDate() As DateTime
        Get
            Return _termsAcceptedDate
        End Get
        Set(ByVal value As DateTime)
            If value = _termsAcceptedDate Then Exit Property
            _termsAcceptedDate = value
            ' Formats the date as a server value through FormatSystemDateTime. Because of the
            ' early exit above, a date equal to the field's current value, such as the DateTime
            ' default on a new item, leaves FormattedTermsAcceptedDate as Nothing.
            FormattedTermsAcceptedDate = mGeneral.FormatSystemDateTime(_termsAcceptedDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.FromServer, True, False, True)
        End Set
    End Property
    <JsonProperty("openDate")> Public Property OpenDate() As DateTime
        Get
            Return _openDate
        End Get
        Set(ByVal value As DateTime)
            ' Same rule as TermsAcceptedDate: FormattedDateTime is filled only when the incoming
            ' date differs from the stored one.
            If value = _openDate Then Exit Property
            _openDate = value
            FormattedDateTime = mGeneral.FormatSystemDateTime(_openDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.FromServer, True, False, True)
        End Set
    End Property
    <JsonProperty("country")> Public Property Country() As String
        Get
            Return _Country
        End Get
        Set(ByVal value As String)
            _Country = value
        End Set
    End Property
    <JsonProperty("email")> Public Property Email() As String
        Get
            Return _email
        End Get
        Set(ByVal value As String)
            If value = _email Then Exit Property
            ' Masking rule shared by Email, Mobile, TelephonePass, FirstName, LastName and
            ' Username: when a logged dealer policy exists and denies CanSeeClientNames, the stars
            ' text is stored instead of the value. With no logged policy, the raw value is kept.
            _email = IIf(mGeneral.loggedDealerGenericPolicy IsNot Nothing AndAlso Not mGeneral.loggedDealerGenericPolicy.CanSeeClientNames, cGeneralStrings.Stars, value)
        End Set
    End Property
    <JsonProperty("mobile")> Public Property Mobile() As String
        Get
            Return _mobile
        End Get
        Set(ByVal value As String)
            If value = _mobile Then Exit Property
            _mobile = IIf(mGeneral.loggedDealerGenericPolicy IsNot Nothing AndAlso Not mGeneral.loggedDealerGenericPolicy.CanSeeClientNames, cGeneralStrings.Stars, value)
        End Set
    End Property
    <JsonProperty("telephonePass")> Public Property TelephonePass() As String
        Get
            Return _telephonePass
        End Get
        Set(ByVal value As String)
            If value = _telephonePass Then Exit Property
            _telephonePass = IIf(mGeneral.loggedDealerGenericPolicy IsNot Nothing AndAlso Not mGeneral.loggedDealerGenericPolicy.CanSeeClientNames, cGeneralStrings.Stars, value)
        End Set
    End Property
    <JsonProperty("firstName")> Public Property FirstName() As String
        Get
            Return _firstName
        End Get
        Set(ByVal value As String)
            If value = _firstName Then Exit Property
            _firstName = IIf(mGeneral.loggedDealerGenericPolicy IsNot Nothing AndAlso Not mGeneral.loggedDealerGenericPolicy.CanSeeClientNames, cGeneralStrings.Stars, value)
        End Set
    End Property
    <JsonProperty("lastName")> Public Property LastName() As String
        Get
            Return _lastName
        End Get
        Set(ByVal value As String)
            If value = _lastName Then Exit Property
            _lastName = IIf(mGeneral.loggedDealerGenericPolicy IsNot Nothing AndAlso Not mGeneral.loggedDealerGenericPolicy.CanSeeClientNames, cGeneralStrings.Stars, value)
        End Set
    End Property
    <JsonProperty("username")> Public Property Username() As String
        Get
            Return _userName
        End Get
        Set(ByVal value As String)
            If value = _userName Then Exit Property
            _userName = IIf(mGeneral.loggedDealerGenericPolicy IsNot Nothing AndAlso Not mGeneral.loggedDealerGenericPolicy.CanSeeClientNames, cGeneralStrings.Stars, value)
        End Set
    End Property

    <JsonProperty("accountId")> Public Property AccountId() As Long
        Get
            Return _AccountId
        End Get
        Set(ByVal value As Long)
            _AccountId = value
        End Set
    End Property
    <JsonProperty("blockFrequentTradesSeconds")> Public Property BlockTradeSeconds() As String
        Get
            Return _BlockTradeSeconds
        End Get
        Set(ByVal value As String)
            _BlockTradeSeconds = value
        End Set
    End Property


    <JsonProperty("userType")> Public Property UserType() As General.UsersTypes_Enum
        Get
            Return _userType
        End Get
        Set(ByVal value As General.UsersTypes_Enum)
            If value = _userType Then Exit Property
            _userType = value
            ' User type selects which dictionary (client or dealer) the two policy names are read
            ' from. Recomputing here covers the case where the policy ids were assigned before the
            ' type.
            SetCurrencyPolicyName()
            SetGenericPolicyName()
        End Set
    End Property


    Public Property StringTradingType() As String
        Get
            Return _StringTradingType
        End Get
        Set(ByVal value As String)
            _StringTradingType = value
        End Set
    End Property
    <JsonProperty("tradingType")> Public Property TradingType() As General.TradingType_Enum
        Get
            Return _tradingType
        End Get
        Set(ByVal value As General.TradingType_Enum)
            If value = _tradingType Then Exit Property
            _tradingType = value
            ' The display text comes from the enum's description. A value equal to the current
            ' field, such as the default on a new item, leaves StringTradingType as Nothing.
            StringTradingType = mGeneral.GetEnumDescription(_tradingType, True)
        End Set
    End Property
    Public Property StringCurrenciesPolicyName() As String
        Get
            Return _StringCurrenciesPolicyName
        End Get
        Set(ByVal value As String)
            _StringCurrenciesPolicyName = value
        End Set
    End Property
    <JsonProperty("currenciesPoliciesID")> Public Property CurrenciesPoliciesID() As Long
        Get
            Return _currenciesPoliciesID
        End Get
        Set(ByVal value As Long)
            If value = _currenciesPoliciesID Then Exit Property
            _currenciesPoliciesID = value

            ' Recomputed here as well as in UserType, so the name resolves whichever of the two
            ' arrives last.
            SetCurrencyPolicyName()
        End Set
    End Property

    Public Property StringGenerecPolicyName() As String
        Get
            Return _StringGenerecPolicyName
        End Get
        Set(ByVal value As String)
            _StringGenerecPolicyName = value
        End Set
    End Property
    Public Property StringRoboDealerPolicyName() As String
        Get
            Return _StringRoboDealerPolicyName
        End Get
        Set(ByVal value As String)
            _StringRoboDealerPolicyName = value
        End Set
    End Property
    Public Property StringAccountCopierPolicyName() As String
        Get
            Return _StringAccountCopierPolicyName
        End Get
        Set(ByVal value As String)
            _StringAccountCopierPolicyName = value
        End Set
    End Property
    Public Property StringAgentCommissionPolicyName() As String
        Get
            Return _StringAgentCommissionPolicyName
        End Get
        Set(ByVal value As String)
            _StringAgentCommissionPolicyName = value
        End Set
    End Property
    <JsonProperty("roboDealerPolicyId")> Public Property RoboDealerPoliciesID() As Long
        Get
            Return _roboDealerPoliciesID
        End Get
        Set(ByVal value As Long)
            If value = _roboDealerPoliciesID Then Exit Property
            _roboDealerPoliciesID = value
            ' Known ids show the permissioned policy's name. Unknown ids, or a missing dictionary,
            ' show NoPrivPolicy. An unchanged id, such as 0 on a new item, keeps NotAssigned.
            If mGeneral.permessionedRoboDealerPoliciesDicc IsNot Nothing AndAlso mGeneral.permessionedRoboDealerPoliciesDicc.ContainsKey(_roboDealerPoliciesID) Then
                StringRoboDealerPolicyName = mGeneral.permessionedRoboDealerPoliciesDicc(_roboDealerPoliciesID).PolicyName
            Else
                StringRoboDealerPolicyName = My.Resources.GeneralStrings.NoPrivPolicy
            End If
        End Set
    End Property
    <JsonProperty("accountMirroringPolicyId")> Public Property AccountCopierPoliciesID() As Long
        Get
            Return _accountCopierPoliciesID
        End Get
        Set(ByVal value As Long)
            If value = _accountCopierPoliciesID Then Exit Property
            _accountCopierPoliciesID = value
            If mGeneral.permessionedAccountCopierPoliciesDicc IsNot Nothing AndAlso mGeneral.permessionedAccountCopierPoliciesDicc.ContainsKey(_accountCopierPoliciesID) Then
                StringAccountCopierPolicyName = mGeneral.permessionedAccountCopierPoliciesDicc(_accountCopierPoliciesID).PolicyName
            Else
                StringAccountCopierPolicyName = My.Resources.GeneralStrings.NoPrivPolicy
            End If
        End Set
    End Property
    <JsonProperty("userAgentCommissionPolicyAccountDTOS")> Public Property UserAgentCommissionPolicyAccountDTOS() As List(Of UserAgentCommissionPolicyAccountDTOS)
        Get
            Return _UserAgentCommissionPolicyAccountDTOS
        End Get
        Set(ByVal value As List(Of UserAgentCommissionPolicyAccountDTOS))
            ' Compares by reference, so reassigning the same list instance skips rebuilding the
            ' text even if its contents changed.
            If value Is _UserAgentCommissionPolicyAccountDTOS Then Exit Property
            _UserAgentCommissionPolicyAccountDTOS = value
            If _UserAgentCommissionPolicyAccountDTOS IsNot Nothing Then
                Dim tmpString As String = String.Empty
                ' Joins entries as "[name ~ account]" separated by " / ". Example: policies A on
                ' account 10 and B on account 20 give "[A ~ 10] / [B ~ 20]".
                For Each tmpItem As UserAgentCommissionPolicyAccountDTOS In _UserAgentCommissionPolicyAccountDTOS
                    If tmpString = "" Then
                        tmpString = String.Format("[{0} ~ {1}]", tmpItem.PolicyName, tmpItem.AgentCommissionAccountId)
                    Else
                        tmpString = tmpString & " / " & String.Format("[{0} ~ {1}]", tmpItem.PolicyName, tmpItem.AgentCommissionAccountId)
                    End If
                Next
                ' An empty list, or a list set to Nothing, leaves the previous text (NotAssigned
                ' on a new item) in place.
                If tmpString <> String.Empty Then
                    StringAgentCommissionPolicyName = tmpString
                End If
            End If
        End Set
    End Property

    <JsonProperty("genericPoliciesID")> Public Property GenericPoliciesID() As Long
        Get
            Return _genericPoliciesID
        End Get
        Set(ByVal value As Long)
            If value = _genericPoliciesID Then Exit Property
            _genericPoliciesID = value
            ' Same two-input dependency as the currency policy: UserType also calls
            ' SetGenericPolicyName.
            SetGenericPolicyName()
        End Set
    End Property

    Public Property StringIgnoreLiquidation() As String
        Get
            Return _StringIgnoreLiquidation
        End Get
        Set(ByVal value As String)
            _StringIgnoreLiquidation = value
        End Set
    End Property
    <JsonProperty("ignoreLiquidation")> Public Property IgnoreLiquidation() As Boolean
        Get
            Return _ignoreliquidation
        End Get
        Set(ByVal value As Boolean)
            _ignoreliquidation = value
            ' No early exit here, so even a False that matches the default produces "No". The same
            ' holds for every Boolean setter below.
            StringIgnoreLiquidation = IIf(value, "Yes", "No")
        End Set
    End Property
    Public Property StringLiquidated() As String
        Get
            Return _StringLiquidated
        End Get
        Set(ByVal value As String)
            _StringLiquidated = value
        End Set
    End Property
    <JsonProperty("liquidated")> Public Property Liquidated() As Boolean
        Get
            Return _liquidated
        End Get
        Set(ByVal value As Boolean)
            _liquidated = value
            StringLiquidated = IIf(value, "Yes", "No")
        End Set
    End Property

    Public Property StringIsDemo() As String
        Get
            Return _StringIsDemo
        End Get
        Set(ByVal value As String)
            _StringIsDemo = value
        End Set
    End Property
    <JsonProperty("isDemo")> Public Property IsDemo() As Boolean
        Get
            Return _isDemo
        End Get
        Set(ByVal value As Boolean)
            _isDemo = value
            StringIsDemo = IIf(value, "Yes", "No")
        End Set
    End Property

    Public Property StringIsMultiSession() As String
        Get
            Return _StringIsMultiSession
        End Get
        Set(ByVal value As String)
            _StringIsMultiSession = value
        End Set
    End Property
    <JsonProperty("allowMultiSession")> Public Property IsMultiSession() As Boolean
        Get
            Return _isMultiSession
        End Get
        Set(ByVal value As Boolean)
            _isMultiSession = value
            StringIsMultiSession = IIf(value, "Yes", "No")
        End Set
    End Property
    Public Property StringValidateMoneyBeforeEntry() As String
        Get
            Return _StringValidateMoneyBeforeEntry
        End Get
        Set(ByVal value As String)
            _StringValidateMoneyBeforeEntry = value
        End Set
    End Property
    <JsonProperty("validateMoneyBeforeEntry")> Public Property IsValidateMoneyBeforeEntry() As Boolean
        Get
            Return _isValidateMoneyBeforeEntry
        End Get
        Set(ByVal value As Boolean)
            _isValidateMoneyBeforeEntry = value
            StringValidateMoneyBeforeEntry = IIf(value, "Yes", "No")
        End Set
    End Property
    Public Property StringValidateMoneyBeforeClose() As String
        Get
            Return _StringValidateMoneyBeforeClose
        End Get
        Set(ByVal value As String)
            _StringValidateMoneyBeforeClose = value
        End Set
    End Property
    <JsonProperty("validateMoneyBeforeClose")> Public Property IsValidateMoneyBeforeClose() As Boolean
        Get
            Return _isValidateMoneyBeforeClose
        End Get
        Set(ByVal value As Boolean)
            _isValidateMoneyBeforeClose = value
            StringValidateMoneyBeforeClose = IIf(value, "Yes", "No")
        End Set
    End Property
    Public Property StringTermsAccepted() As String
        Get
            Return _StringTermsAccepted
        End Get
        Set(ByVal value As String)
            _StringTermsAccepted = value
        End Set
    End Property
    <JsonProperty("termsAccepted")> Public Property TermsAccepted() As Boolean
        Get
            Return _termsAccepted
        End Get
        Set(ByVal value As Boolean)
            _termsAccepted = value
            StringTermsAccepted = IIf(value, "Yes", "No")
        End Set
    End Property
    Public Property StringLocked() As String
        Get
            Return _StringLocked
        End Get
        Set(ByVal value As String)
            _StringLocked = value
        End Set
    End Property
    <JsonProperty("locked")> Public Property Locked() As Boolean
        Get
            Return _locked
        End Get
        Set(ByVal value As Boolean)
            _locked = value
            StringLocked = IIf(value, "Yes", "No")
        End Set
    End Property

    Public Property FormattedDateTime() As String
        Get
            Return _formattedDateTime
        End Get
        Set(ByVal value As String)
            ' Stored only when the text changes. The OpenDate setter is the only writer in this
            ' class.
            If value = _formattedDateTime Then Exit Property
            _formattedDateTime = value
        End Set
    End Property
    Public ReadOnly Property PercentageValue As Decimal
        Get
            ' Turns the fraction back into a percent before rounding to two digits with
            ' FormatCustomDigits, e.g. 0.5 becomes 50.
            Return mGeneral.FormatCustomDigits(secondPercentageVal * 100, 2)

        End Get

    End Property
    Public ReadOnly Property Percentage() As String
        Get
            ' Built on every read from PercentageValue, so it follows later changes to UserId
            ' without any separate update.
            Return PercentageValue & "%"

        End Get
    End Property
    Public Sub SetCurrencyPolicyName()
        ' Client and Office users share the client currency dictionary, and Dealer and Department
        ' users share the dealer one. Other types, or an id missing from the chosen dictionary,
        ' leave StringCurrenciesPolicyName unchanged.
        If UserType = General.UsersTypes_Enum.Client Or UserType = General.UsersTypes_Enum.Office Then
            If mGeneral.permessionedClientCurrenciesPoliciesDicc IsNot Nothing AndAlso mGeneral.permessionedClientCurrenciesPoliciesDicc.ContainsKey(CurrenciesPoliciesID) Then
                StringCurrenciesPolicyName = mGeneral.permessionedClientCurrenciesPoliciesDicc(CurrenciesPoliciesID).PolicyName
            End If
        ElseIf UserType = General.UsersTypes_Enum.Dealer Or UserType = General.UsersTypes_Enum.Department Then
            If mGeneral.permessionedDealerCurrenciesPoliciesDicc IsNot Nothing AndAlso mGeneral.permessionedDealerCurrenciesPoliciesDicc.ContainsKey(CurrenciesPoliciesID) Then
                StringCurrenciesPolicyName = mGeneral.permessionedDealerCurrenciesPoliciesDicc(CurrenciesPoliciesID).PolicyName
            End If
        End If
    End Sub
    Public Sub SetGenericPolicyName()
        ' Same type split as SetCurrencyPolicyName, applied to the generic policy dictionaries; a
        ' miss keeps the current StringGenerecPolicyName.
        If UserType = General.UsersTypes_Enum.Client Or UserType = General.UsersTypes_Enum.Office Then
            If mGeneral.permessionedClientGenericPoliciesDicc IsNot Nothing AndAlso mGeneral.permessionedClientGenericPoliciesDicc.ContainsKey(GenericPoliciesID) Then
                StringGenerecPolicyName = mGeneral.permessionedClientGenericPoliciesDicc(GenericPoliciesID).PolicyName
            End If

        ElseIf UserType = General.UsersTypes_Enum.Dealer Or UserType = General.UsersTypes_Enum.Department Then
            If mGeneral.permessionedDealerGenericPoliciesDicc IsNot Nothing AndAlso mGeneral.permessionedDealerGenericPoliciesDicc.ContainsKey(GenericPoliciesID) Then
                StringGenerecPolicyName = mGeneral.permessionedDealerGenericPoliciesDicc(GenericPoliciesID).PolicyName
            End If
        End If
    End Sub

#Region "IDisposable Support"
    ''' <summary>
    ''' Set by the first Dispose call; later calls find it true and do nothing.
    ''' </summary>
    Private _disposed As Boolean = False        ' To detect redundant calls

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Routes the public Dispose through the shared overload with disposing True, the standard
        ' IDisposable pattern.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub


    Protected Sub Dispose(disposing As Boolean)
        ' The only work done on disposal is recording that it happened. The item holds references
        ' only to lists and strings, and none of them are released here.
        If Not _disposed Then
            _disposed = True
        End If
    End Sub
#End Region
End Class

' Declares the integer enumerations of the partial AuxClassificationForm class and holds only
' numbered constants.
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields

Partial Public Class AuxClassificationForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' InitErr and Changed take 1 and 2 by counting up from Init.
    ''' </summary>
    Private Enum MyMode As Integer
        Init = 0
        InitErr
        Changed
    End Enum

    ''' <summary>
    ''' Unvalued members count up from 0, so Cnter is 7, and inserting a member shifts every later
    ''' value.
    ''' </summary>
    Private Enum enmCol As Integer
        HenkoFlg = 0
        DelBtn
        Cd
        Nm
        TrkYmd
        MntYmd
        InpmanRm
        Cnter
    End Enum

    ''' <summary>
    ''' Two extra members push TrkYmd to 5 and Cnter to 8.
    ''' </summary>
    Private Enum enmColSeiqMeiBnr As Integer
        HenkoFlg = 0
        DelBtn
        SeiqMeiBnrNo
        SeiqMeiBnrNm
        RentalSyukeiFl
        TrkYmd
        MntYmd
        InpmanRm
        Cnter
    End Enum
    ''' <summary>
    ''' Here TrkYmd is 9 and Cnter is 12.
    ''' </summary>
    Private Enum enmCol_Gotantou As Integer
        HenkoFlg = 0
        DelBtn
        TokskCd
        TokskNm1
        GotantouCd
        GotantouNm
        GotantouKm
        Tel
        Mail
        TrkYmd
        MntYmd
        InpmanRm
        Cnter
    End Enum
    Private Enum SheetKind As Integer
        CategorySheet = 0
        BillingDetailSheet = 1
        Gotantou = 2
    End Enum
    ''' <summary>
    ''' Public, and every value from 0 to 13 is set explicitly.
    ''' </summary>
    Public Enum enmTaisyo As Integer
        CustomerCategory = 0
        ShiiresakiCategory = 1
        ItemCategory1 = 2
        ItemCategory2 = 3
        ItemCategory3 = 4
        SeibiBnr = 5
        Haitatu = 6
        ReturnType = 7
        EstimateRemark = 8
        BillingDetailCategory = 9
        Gotantou = 10
        Remark = 11
        Tani = 12
        Keisyo = 13
    End Enum
End Class

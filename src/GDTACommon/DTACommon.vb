Namespace GDTACommon


    ''' <summary>
    ''' A contract with one member and no serialization attributes, so it is not one of the XML
    ''' types exchanged with the service.
    ''' </summary>
    Public Interface ICoordinatesTransformation

        ''' <summary>
        ''' The contract fixes only the parameter and return types. Whether p is changed, and what
        ''' happens for Nothing, is left to each implementation.
        ''' </summary>
        Function Transform(ByVal p As Coordinates) As Coordinates

    End Interface



    ''' <summary>
    ''' XmlSerializer writes and reads these members by name, so each name is the exact XML text and
    ''' has to match the service schema character for character, including case. Square brackets
    ''' only escape Visual Basic keywords and never reach the XML, so [optional] is sent as
    ''' optional. Reading a value that is not listed makes deserialization throw
    ''' InvalidOperationException for the whole message. There are no explicit values, so members
    ''' are numbered from 0 in declaration order. Inserting or reordering a member shifts the number
    ''' of every member after it for any code that stores or casts the integer. Here no is 0 and is
    ''' the value of an unset field.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")> _
    Public Enum NoOptionalMandatoryEnum

        '''<remarks/>
        no

        '''<remarks/>
        [optional]

        '''<remarks/>
        mandatory

    End Enum


    ''' <summary>
    ''' Bracketed entries such as [AS], [DO] and [ME] serialize as AS, DO and ME. AD is 0, so a
    ''' country field that was never set reads as AD rather than as no value.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")> _
    Public Enum CountryCodeEnum

        '''<remarks/>
        AD

        '''<remarks/>
        AE

        '''<remarks/>
        AF

        '''<remarks/>
        AG

        '''<remarks/>
        AI

        '''<remarks/>
        AL

        '''<remarks/>
        AM

        '''<remarks/>
        AN

        '''<remarks/>
        AO

        '''<remarks/>
        AQ

        '''<remarks/>
        AR

        '''<remarks/>
        [AS]

        '''<remarks/>
        AT

        '''<remarks/>
        AU

        '''<remarks/>
        AW

        '''<remarks/>
        AX

        '''<remarks/>
        AZ

        '''<remarks/>
        BA

        '''<remarks/>
        BB

        '''<remarks/>
        BD

        '''<remarks/>
        BE

        '''<remarks/>
        BF

        '''<remarks/>
        BG

        '''<remarks/>
        BH

        '''<remarks/>
        BI

        '''<remarks/>
        BJ

        '''<remarks/>
        BM

        '''<remarks/>
        BN

        '''<remarks/>
        BO

        '''<remarks/>
        BR

        '''<remarks/>
        BS

        '''<remarks/>
        BT

        '''<remarks/>
        BV

        '''<remarks/>
        BW

        '''<remarks/>
        BY

        '''<remarks/>
        BZ

        '''<remarks/>
        CA

        '''<remarks/>
        CC

        '''<remarks/>
        CD

        '''<remarks/>
        CF

        '''<remarks/>
        CG

        '''<remarks/>
        CH

        '''<remarks/>
        CI

        '''<remarks/>
        CK

        '''<remarks/>
        CL

        '''<remarks/>
        CM

        '''<remarks/>
        CN

        '''<remarks/>
        CO

        '''<remarks/>
        CR

        '''<remarks/>
        CU

        '''<remarks/>
        CV

        '''<remarks/>
        CX

        '''<remarks/>
        CY

        '''<remarks/>
        CZ

        '''<remarks/>
        DE

        '''<remarks/>
        DJ

        '''<remarks/>
        DK

        '''<remarks/>
        DM

        '''<remarks/>
        [DO]

        '''<remarks/>
        DZ

        '''<remarks/>
        EC

        '''<remarks/>
        EE

        '''<remarks/>
        EG

        '''<remarks/>
        EH

        '''<remarks/>
        ER

        '''<remarks/>
        ES

        '''<remarks/>
        ET

        '''<remarks/>
        FI

        '''<remarks/>
        FJ

        '''<remarks/>
        FK

        '''<remarks/>
        FM

        '''<remarks/>
        FO

        '''<remarks/>
        FR

        '''<remarks/>
        GA

        '''<remarks/>
        GB

        '''<remarks/>
        GD

        '''<remarks/>
        GE

        '''<remarks/>
        GF

        '''<remarks/>
        GH

        '''<remarks/>
        GI

        '''<remarks/>
        GL

        '''<remarks/>
        GM

        '''<remarks/>
        GN

        '''<remarks/>
        GP

        '''<remarks/>
        GQ

        '''<remarks/>
        GR

        '''<remarks/>
        GS

        '''<remarks/>
        GT

        '''<remarks/>
        GU

        '''<remarks/>
        GW

        '''<remarks/>
        GY

        '''<remarks/>
        HK

        '''<remarks/>
        HM

        '''<remarks/>
        HN

        '''<remarks/>
        HR

        '''<remarks/>
        HT

        '''<remarks/>
        HU

        '''<remarks/>
        ID

        '''<remarks/>
        IE

        '''<remarks/>
        IL

        '''<remarks/>
        [IN]

        '''<remarks/>
        IO

        '''<remarks/>
        IQ

        '''<remarks/>
        IR

        '''<remarks/>
        [IS]

        '''<remarks/>
        IT

        '''<remarks/>
        JM

        '''<remarks/>
        JO

        '''<remarks/>
        JP

        '''<remarks/>
        KE

        '''<remarks/>
        KG

        '''<remarks/>
        KH

        '''<remarks/>
        KI

        '''<remarks/>
        KM

        '''<remarks/>
        KN

        '''<remarks/>
        KP

        '''<remarks/>
        KR

        '''<remarks/>
        KW

        '''<remarks/>
        KY

        '''<remarks/>
        KZ

        '''<remarks/>
        LA

        '''<remarks/>
        LB

        '''<remarks/>
        LC

        '''<remarks/>
        LI

        '''<remarks/>
        LK

        '''<remarks/>
        LR

        '''<remarks/>
        LS

        '''<remarks/>
        LT

        '''<remarks/>
        LU

        '''<remarks/>
        LV

        '''<remarks/>
        LY

        '''<remarks/>
        MA

        '''<remarks/>
        MC

        '''<remarks/>
        MD

        '''<remarks/>
        [ME]

        '''<remarks/>
        MG

        '''<remarks/>
        MH

        '''<remarks/>
        MK

        '''<remarks/>
        ML

        '''<remarks/>
        MM

        '''<remarks/>
        MN

        '''<remarks/>
        MO

        '''<remarks/>
        MP

        '''<remarks/>
        MQ

        '''<remarks/>
        MR

        '''<remarks/>
        MS

        '''<remarks/>
        MT

        '''<remarks/>
        MU

        '''<remarks/>
        MV

        '''<remarks/>
        MW

        '''<remarks/>
        MX

        '''<remarks/>
        MY

        '''<remarks/>
        MZ

        '''<remarks/>
        NA

        '''<remarks/>
        NC

        '''<remarks/>
        NE

        '''<remarks/>
        NF

        '''<remarks/>
        NG

        '''<remarks/>
        NI

        '''<remarks/>
        NL

        '''<remarks/>
        [NO]

        '''<remarks/>
        NP

        '''<remarks/>
        NR

        '''<remarks/>
        NU

        '''<remarks/>
        NZ

        '''<remarks/>
        OM

        '''<remarks/>
        PA

        '''<remarks/>
        PE

        '''<remarks/>
        PF

        '''<remarks/>
        PG

        '''<remarks/>
        PH

        '''<remarks/>
        PK

        '''<remarks/>
        PL

        '''<remarks/>
        PM

        '''<remarks/>
        PN

        '''<remarks/>
        PR

        '''<remarks/>
        PS

        '''<remarks/>
        PT

        '''<remarks/>
        PW

        '''<remarks/>
        PY

        '''<remarks/>
        QA

        '''<remarks/>
        RE

        '''<remarks/>
        RO

        '''<remarks/>
        RS

        '''<remarks/>
        RU

        '''<remarks/>
        RW

        '''<remarks/>
        SA

        '''<remarks/>
        SB

        '''<remarks/>
        SC

        '''<remarks/>
        SD

        '''<remarks/>
        SE

        '''<remarks/>
        SG

        '''<remarks/>
        SH

        '''<remarks/>
        SI

        '''<remarks/>
        SJ

        '''<remarks/>
        SK

        '''<remarks/>
        SL

        '''<remarks/>
        SM

        '''<remarks/>
        SN

        '''<remarks/>
        SO

        '''<remarks/>
        SR

        '''<remarks/>
        ST

        '''<remarks/>
        SV

        '''<remarks/>
        SY

        '''<remarks/>
        SZ

        '''<remarks/>
        TC

        '''<remarks/>
        TD

        '''<remarks/>
        TF

        '''<remarks/>
        TG

        '''<remarks/>
        TH

        '''<remarks/>
        TJ

        '''<remarks/>
        TK

        '''<remarks/>
        TL

        '''<remarks/>
        TM

        '''<remarks/>
        TN

        '''<remarks/>
        [TO]

        '''<remarks/>
        TR

        '''<remarks/>
        TT

        '''<remarks/>
        TV

        '''<remarks/>
        TW

        '''<remarks/>
        TZ

        '''<remarks/>
        UA

        '''<remarks/>
        UG

        '''<remarks/>
        UM

        '''<remarks/>
        US

        '''<remarks/>
        UY

        '''<remarks/>
        UZ

        '''<remarks/>
        VA

        '''<remarks/>
        VC

        '''<remarks/>
        VE

        '''<remarks/>
        VG

        '''<remarks/>
        VI

        '''<remarks/>
        VN

        '''<remarks/>
        VU

        '''<remarks/>
        WF

        '''<remarks/>
        WS

        '''<remarks/>
        YE

        '''<remarks/>
        YT

        '''<remarks/>
        ZA

        '''<remarks/>
        ZM

        '''<remarks/>
        ZW

    End Enum


    ''' <summary>
    ''' Related codes such as TRL and TRY, or GHC and GHS, are separate members with their own XML
    ''' text, and nothing here converts one into the other. ADP is 0 and so is the value of an unset
    ''' currency field. The brackets on [ALL] and [TRY] only escape keywords.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")> _
    Public Enum CurrencyCodeEnum

        '''<remarks/>
        ADP

        '''<remarks/>
        AED

        '''<remarks/>
        AFA

        '''<remarks/>
        AFN

        '''<remarks/>
        [ALL]

        '''<remarks/>
        AMD

        '''<remarks/>
        ANG

        '''<remarks/>
        AOA

        '''<remarks/>
        AOK

        '''<remarks/>
        ARA

        '''<remarks/>
        ARS

        '''<remarks/>
        ATS

        '''<remarks/>
        AUD

        '''<remarks/>
        AWG

        '''<remarks/>
        AZM

        '''<remarks/>
        AZN

        '''<remarks/>
        BAD

        '''<remarks/>
        BAM

        '''<remarks/>
        BBD

        '''<remarks/>
        BDT

        '''<remarks/>
        BEF

        '''<remarks/>
        BGL

        '''<remarks/>
        BGN

        '''<remarks/>
        BHD

        '''<remarks/>
        BIF

        '''<remarks/>
        BMD

        '''<remarks/>
        BND

        '''<remarks/>
        BOB

        '''<remarks/>
        BRL

        '''<remarks/>
        BRR

        '''<remarks/>
        BSD

        '''<remarks/>
        BWP

        '''<remarks/>
        BYR

        '''<remarks/>
        BZD

        '''<remarks/>
        CAD

        '''<remarks/>
        CDF

        '''<remarks/>
        CDP

        '''<remarks/>
        CHF

        '''<remarks/>
        CLP

        '''<remarks/>
        CNY

        '''<remarks/>
        COP

        '''<remarks/>
        CRC

        '''<remarks/>
        CUP

        '''<remarks/>
        CVE

        '''<remarks/>
        CYP

        '''<remarks/>
        CZK

        '''<remarks/>
        DEM

        '''<remarks/>
        DJF

        '''<remarks/>
        DKK

        '''<remarks/>
        [DOP]

        '''<remarks/>
        DRP

        '''<remarks/>
        DZD

        '''<remarks/>
        ECS

        '''<remarks/>
        ECU

        '''<remarks/>
        EEK

        '''<remarks/>
        EGP

        '''<remarks/>
        ERN

        '''<remarks/>
        ESP

        '''<remarks/>
        ETB

        '''<remarks/>
        EUR

        '''<remarks/>
        FIM

        '''<remarks/>
        FJD

        '''<remarks/>
        FKP

        '''<remarks/>
        FRF

        '''<remarks/>
        GBP

        '''<remarks/>
        GEK

        '''<remarks/>
        GEL

        '''<remarks/>
        GHC

        '''<remarks/>
        GHS

        '''<remarks/>
        GIP

        '''<remarks/>
        GMD

        '''<remarks/>
        GNF

        '''<remarks/>
        GRD

        '''<remarks/>
        GTQ

        '''<remarks/>
        GWP

        '''<remarks/>
        GYD

        '''<remarks/>
        HKD

        '''<remarks/>
        HNL

        '''<remarks/>
        HRD

        '''<remarks/>
        HRK

        '''<remarks/>
        HTG

        '''<remarks/>
        HUF

        '''<remarks/>
        IDR

        '''<remarks/>
        IEP

        '''<remarks/>
        ILS

        '''<remarks/>
        INR

        '''<remarks/>
        IQD

        '''<remarks/>
        IRR

        '''<remarks/>
        ISK

        '''<remarks/>
        ITL

        '''<remarks/>
        JMD

        '''<remarks/>
        JOD

        '''<remarks/>
        JPY

        '''<remarks/>
        KES

        '''<remarks/>
        KGS

        '''<remarks/>
        KHR

        '''<remarks/>
        KIS

        '''<remarks/>
        KMF

        '''<remarks/>
        KPW

        '''<remarks/>
        KRW

        '''<remarks/>
        KWD

        '''<remarks/>
        KYD

        '''<remarks/>
        KZT

        '''<remarks/>
        LAK

        '''<remarks/>
        LBP

        '''<remarks/>
        LKR

        '''<remarks/>
        LRD

        '''<remarks/>
        LSL

        '''<remarks/>
        LTL

        '''<remarks/>
        LUF

        '''<remarks/>
        LVL

        '''<remarks/>
        LYD

        '''<remarks/>
        MAD

        '''<remarks/>
        MDL

        '''<remarks/>
        MGA

        '''<remarks/>
        MGF

        '''<remarks/>
        MKD

        '''<remarks/>
        MMK

        '''<remarks/>
        MNC

        '''<remarks/>
        MNT

        '''<remarks/>
        MOP

        '''<remarks/>
        MRO

        '''<remarks/>
        MTL

        '''<remarks/>
        MUR

        '''<remarks/>
        MVR

        '''<remarks/>
        MWK

        '''<remarks/>
        MXN

        '''<remarks/>
        MXP

        '''<remarks/>
        MYR

        '''<remarks/>
        MZM

        '''<remarks/>
        MZN

        '''<remarks/>
        NGN

        '''<remarks/>
        NIC

        '''<remarks/>
        NIO

        '''<remarks/>
        NIS

        '''<remarks/>
        NLG

        '''<remarks/>
        NOK

        '''<remarks/>
        NPR

        '''<remarks/>
        NZD

        '''<remarks/>
        OMR

        '''<remarks/>
        PAB

        '''<remarks/>
        PEI

        '''<remarks/>
        PEN

        '''<remarks/>
        PES

        '''<remarks/>
        PGK

        '''<remarks/>
        PHP

        '''<remarks/>
        PKR

        '''<remarks/>
        PLN

        '''<remarks/>
        PLZ

        '''<remarks/>
        PTE

        '''<remarks/>
        PYG

        '''<remarks/>
        QAR

        '''<remarks/>
        RMB

        '''<remarks/>
        ROL

        '''<remarks/>
        RON

        '''<remarks/>
        RSD

        '''<remarks/>
        RUB

        '''<remarks/>
        RUR

        '''<remarks/>
        RWF

        '''<remarks/>
        SAR

        '''<remarks/>
        SBD

        '''<remarks/>
        SCR

        '''<remarks/>
        SDG

        '''<remarks/>
        SDP

        '''<remarks/>
        [SEK]

        '''<remarks/>
        SGD

        '''<remarks/>
        SHP

        '''<remarks/>
        SIT

        '''<remarks/>
        SKK

        '''<remarks/>
        SLL

        '''<remarks/>
        SOS

        '''<remarks/>
        SRD

        '''<remarks/>
        SRG

        '''<remarks/>
        STD

        '''<remarks/>
        SUR

        '''<remarks/>
        SVC

        '''<remarks/>
        SYP

        '''<remarks/>
        SZL

        '''<remarks/>
        THB

        '''<remarks/>
        TJR

        '''<remarks/>
        TJS

        '''<remarks/>
        TMM

        '''<remarks/>
        TMT

        '''<remarks/>
        TND

        '''<remarks/>
        TOP

        '''<remarks/>
        TPE

        '''<remarks/>
        TRL

        '''<remarks/>
        [TRY]

        '''<remarks/>
        TTD

        '''<remarks/>
        TWD

        '''<remarks/>
        TZS

        '''<remarks/>
        UAH

        '''<remarks/>
        UGS

        '''<remarks/>
        UGX

        '''<remarks/>
        USD

        '''<remarks/>
        UYP

        '''<remarks/>
        UYU

        '''<remarks/>
        UZS

        '''<remarks/>
        VEB

        '''<remarks/>
        VEF

        '''<remarks/>
        VND

        '''<remarks/>
        VUV

        '''<remarks/>
        WST

        '''<remarks/>
        XAF

        '''<remarks/>
        XCD

        '''<remarks/>
        XOF

        '''<remarks/>
        XPF

        '''<remarks/>
        YER

        '''<remarks/>
        ZAR

        '''<remarks/>
        ZMK

        '''<remarks/>
        ZRZ

        '''<remarks/>
        ZWD

        '''<remarks/>
        ZWL

    End Enum

    ''' <summary>
    ''' PRE_SALES is 0 and POST_PAYMENT is 1; an unset mode reads as PRE_SALES.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")> _
    Public Enum CalculationModeEnum

        '''<remarks/>
        PRE_SALES

        '''<remarks/>
        POST_PAYMENT

    End Enum

    ''' <summary>
    ''' TODAY_SEASON_PRICE is 0 and is the value an unset calculation code reads as.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")> _
    Public Enum CalculationCodeEnum

        '''<remarks/>
        TODAY_SEASON_PRICE

        '''<remarks/>
        MAXIMUM_SEASON_PRICE

        '''<remarks/>
        MINIMUM_SEASON_PRICE

        '''<remarks/>
        MAIN_FRACTION_SEASON_PRICE

        '''<remarks/>
        ALIQUOTE_PRICE

    End Enum

    ''' <summary>
    ''' Members mix bare codes with language_region forms joined by an underscore, such as de and
    ''' de_AT, and script suffixes such as az_AZ_Cyrl. The XML text keeps the underscore, so it
    ''' differs from .NET culture names, which use a hyphen, as in de-AT. The language part is lower
    ''' case and matching is case-sensitive, so DE is rejected. Pairs such as he and iw, or id and
    ''' in, are separate members with distinct text, and nothing here treats them as equal. aa is 0
    ''' and is the value of an unset field.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")> _
    Public Enum LanguageCodeEnum

        '''<remarks/>
        aa

        '''<remarks/>
        ab

        '''<remarks/>
        af

        '''<remarks/>
        af_ZA

        '''<remarks/>
        am

        '''<remarks/>
        ar

        '''<remarks/>
        ar_AE

        '''<remarks/>
        ar_BH

        '''<remarks/>
        ar_DZ

        '''<remarks/>
        ar_EG

        '''<remarks/>
        ar_IQ

        '''<remarks/>
        ar_JO

        '''<remarks/>
        ar_KW

        '''<remarks/>
        ar_LB

        '''<remarks/>
        ar_LY

        '''<remarks/>
        ar_MA

        '''<remarks/>
        ar_OM

        '''<remarks/>
        ar_QA

        '''<remarks/>
        ar_SA

        '''<remarks/>
        ar_SD

        '''<remarks/>
        ar_SY

        '''<remarks/>
        ar_TN

        '''<remarks/>
        ar_YE

        '''<remarks/>
        [as]

        '''<remarks/>
        ay

        '''<remarks/>
        az

        '''<remarks/>
        az_AZ_Cyrl

        '''<remarks/>
        az_AZ_Latn

        '''<remarks/>
        ba

        '''<remarks/>
        be

        '''<remarks/>
        be_BY

        '''<remarks/>
        bg

        '''<remarks/>
        bg_BG

        '''<remarks/>
        bh

        '''<remarks/>
        bi

        '''<remarks/>
        bn

        '''<remarks/>
        bo

        '''<remarks/>
        br

        '''<remarks/>
        ca

        '''<remarks/>
        ca_ES

        '''<remarks/>
        co

        '''<remarks/>
        cs

        '''<remarks/>
        cs_CZ

        '''<remarks/>
        cy

        '''<remarks/>
        da

        '''<remarks/>
        da_DK

        '''<remarks/>
        de

        '''<remarks/>
        de_AT

        '''<remarks/>
        de_CH

        '''<remarks/>
        de_DE

        '''<remarks/>
        de_LI

        '''<remarks/>
        de_LU

        '''<remarks/>
        dz

        '''<remarks/>
        el

        '''<remarks/>
        el_CY

        '''<remarks/>
        el_GR

        '''<remarks/>
        en

        '''<remarks/>
        en_AU

        '''<remarks/>
        en_BZ

        '''<remarks/>
        en_CA

        '''<remarks/>
        en_CB

        '''<remarks/>
        en_GB

        '''<remarks/>
        en_IE

        '''<remarks/>
        en_IN

        '''<remarks/>
        en_JM

        '''<remarks/>
        en_MT

        '''<remarks/>
        en_NZ

        '''<remarks/>
        en_PH

        '''<remarks/>
        en_SG

        '''<remarks/>
        en_TT

        '''<remarks/>
        en_US

        '''<remarks/>
        en_ZA

        '''<remarks/>
        en_ZW

        '''<remarks/>
        eo

        '''<remarks/>
        es

        '''<remarks/>
        es_AR

        '''<remarks/>
        es_BO

        '''<remarks/>
        es_CL

        '''<remarks/>
        es_CO

        '''<remarks/>
        es_CR

        '''<remarks/>
        es_DO

        '''<remarks/>
        es_EC

        '''<remarks/>
        es_ES

        '''<remarks/>
        es_GT

        '''<remarks/>
        es_HN

        '''<remarks/>
        es_MX

        '''<remarks/>
        es_NI

        '''<remarks/>
        es_PA

        '''<remarks/>
        es_PE

        '''<remarks/>
        es_PR

        '''<remarks/>
        es_PY

        '''<remarks/>
        es_SV

        '''<remarks/>
        es_US

        '''<remarks/>
        es_UY

        '''<remarks/>
        es_VE

        '''<remarks/>
        et

        '''<remarks/>
        et_EE

        '''<remarks/>
        eu

        '''<remarks/>
        eu_ES

        '''<remarks/>
        fa

        '''<remarks/>
        fa_IR

        '''<remarks/>
        fi

        '''<remarks/>
        fi_FI

        '''<remarks/>
        fj

        '''<remarks/>
        fo

        '''<remarks/>
        fo_FO

        '''<remarks/>
        fr

        '''<remarks/>
        fr_BE

        '''<remarks/>
        fr_CA

        '''<remarks/>
        fr_CH

        '''<remarks/>
        fr_FR

        '''<remarks/>
        fr_LU

        '''<remarks/>
        fr_MC

        '''<remarks/>
        fy

        '''<remarks/>
        ga

        '''<remarks/>
        ga_IE

        '''<remarks/>
        gd

        '''<remarks/>
        gl

        '''<remarks/>
        gl_ES

        '''<remarks/>
        gn

        '''<remarks/>
        gu

        '''<remarks/>
        gu_IN

        '''<remarks/>
        ha

        '''<remarks/>
        he

        '''<remarks/>
        he_IL

        '''<remarks/>
        hi

        '''<remarks/>
        hi_IN

        '''<remarks/>
        hr

        '''<remarks/>
        hr_HR

        '''<remarks/>
        hu

        '''<remarks/>
        hu_HU

        '''<remarks/>
        hy

        '''<remarks/>
        hy_AM

        '''<remarks/>
        ia

        '''<remarks/>
        id

        '''<remarks/>
        id_ID

        '''<remarks/>
        ie

        '''<remarks/>
        ik

        '''<remarks/>
        [in]

        '''<remarks/>
        in_ID

        '''<remarks/>
        [is]

        '''<remarks/>
        is_IS

        '''<remarks/>
        it

        '''<remarks/>
        it_CH

        '''<remarks/>
        it_IT

        '''<remarks/>
        iw

        '''<remarks/>
        iw_IL

        '''<remarks/>
        ja

        '''<remarks/>
        ja_JP

        '''<remarks/>
        ji

        '''<remarks/>
        jw

        '''<remarks/>
        ka

        '''<remarks/>
        ka_GE

        '''<remarks/>
        kk

        '''<remarks/>
        kk_KZ

        '''<remarks/>
        kl

        '''<remarks/>
        km

        '''<remarks/>
        kn

        '''<remarks/>
        kn_IN

        '''<remarks/>
        ko

        '''<remarks/>
        ko_KR

        '''<remarks/>
        ks

        '''<remarks/>
        ku

        '''<remarks/>
        ky

        '''<remarks/>
        ky_KG

        '''<remarks/>
        la

        '''<remarks/>
        ln

        '''<remarks/>
        lo

        '''<remarks/>
        lt

        '''<remarks/>
        lt_LT

        '''<remarks/>
        lv

        '''<remarks/>
        lv_LV

        '''<remarks/>
        mg

        '''<remarks/>
        mi

        '''<remarks/>
        mk

        '''<remarks/>
        mk_MK

        '''<remarks/>
        ml

        '''<remarks/>
        mn

        '''<remarks/>
        mn_MN

        '''<remarks/>
        mo

        '''<remarks/>
        mr

        '''<remarks/>
        mr_IN

        '''<remarks/>
        ms

        '''<remarks/>
        ms_BN

        '''<remarks/>
        ms_MY

        '''<remarks/>
        mt

        '''<remarks/>
        mt_MT

        '''<remarks/>
        my

        '''<remarks/>
        na

        '''<remarks/>
        ne

        '''<remarks/>
        nl

        '''<remarks/>
        nl_BE

        '''<remarks/>
        nl_NL

        '''<remarks/>
        [no]

        '''<remarks/>
        no_NO

        '''<remarks/>
        oc

        '''<remarks/>
        om

        '''<remarks/>
        [or]

        '''<remarks/>
        pa

        '''<remarks/>
        pa_IN

        '''<remarks/>
        pl

        '''<remarks/>
        pl_PL

        '''<remarks/>
        ps

        '''<remarks/>
        pt

        '''<remarks/>
        pt_BR

        '''<remarks/>
        pt_PT

        '''<remarks/>
        qu

        '''<remarks/>
        rm

        '''<remarks/>
        rn

        '''<remarks/>
        ro

        '''<remarks/>
        ro_RO

        '''<remarks/>
        ru

        '''<remarks/>
        ru_RU

        '''<remarks/>
        rw

        '''<remarks/>
        sa

        '''<remarks/>
        sa_IN

        '''<remarks/>
        sd

        '''<remarks/>
        sg

        '''<remarks/>
        sh

        '''<remarks/>
        si

        '''<remarks/>
        sk

        '''<remarks/>
        sk_SK

        '''<remarks/>
        sl

        '''<remarks/>
        sl_SI

        '''<remarks/>
        sm

        '''<remarks/>
        sn

        '''<remarks/>
        so

        '''<remarks/>
        sq

        '''<remarks/>
        sq_AL

        '''<remarks/>
        sr

        '''<remarks/>
        sr_BA

        '''<remarks/>
        sr_CS

        '''<remarks/>
        sr_ME

        '''<remarks/>
        sr_RS

        '''<remarks/>
        sr_SP_Cyrl

        '''<remarks/>
        sr_SP_Latn

        '''<remarks/>
        ss

        '''<remarks/>
        st

        '''<remarks/>
        su

        '''<remarks/>
        sv

        '''<remarks/>
        sv_FI

        '''<remarks/>
        sv_SE

        '''<remarks/>
        sw

        '''<remarks/>
        sw_KE

        '''<remarks/>
        ta

        '''<remarks/>
        ta_IN

        '''<remarks/>
        te

        '''<remarks/>
        te_IN

        '''<remarks/>
        tg

        '''<remarks/>
        th

        '''<remarks/>
        th_TH

        '''<remarks/>
        ti

        '''<remarks/>
        tk

        '''<remarks/>
        tl

        '''<remarks/>
        tn

        '''<remarks/>
        [to]

        '''<remarks/>
        tr

        '''<remarks/>
        tr_TR

        '''<remarks/>
        ts

        '''<remarks/>
        tt

        '''<remarks/>
        tt_RU

        '''<remarks/>
        tw

        '''<remarks/>
        uk

        '''<remarks/>
        uk_UA

        '''<remarks/>
        ur

        '''<remarks/>
        ur_PK

        '''<remarks/>
        uz

        '''<remarks/>
        uz_UZ_Cyrl

        '''<remarks/>
        uz_UZ_Latn

        '''<remarks/>
        vi

        '''<remarks/>
        vi_VN

        '''<remarks/>
        vo

        '''<remarks/>
        wo

        '''<remarks/>
        xh

        '''<remarks/>
        yo

        '''<remarks/>
        zh

        '''<remarks/>
        zh_CHS

        '''<remarks/>
        zh_CHT

        '''<remarks/>
        zh_CN

        '''<remarks/>
        zh_HK

        '''<remarks/>
        zh_MO

        '''<remarks/>
        zh_SG

        '''<remarks/>
        zh_TW

        '''<remarks/>
        zu

    End Enum

    ''' <summary>
    ''' Any is 0, so an unset category reads as Any.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")> _
    Public Enum AttributeCategoryEnum

        '''<remarks/>
        Any

        '''<remarks/>
        Pricing

        '''<remarks/>
        Permission

        '''<remarks/>
        SalesChannel

    End Enum

    ''' <summary>
    ''' QR_Code follows Other, so Other is 9 and QR_Code is 10. Other is therefore not the highest
    ''' value, and a new symbology appended later would come after QR_Code.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")> _
    Public Enum BarcodeSymbologyEnum

        '''<remarks/>
        Standard_2Of5

        '''<remarks/>
        Interleaved_2Of5

        '''<remarks/>
        EAN

        '''<remarks/>
        UPC

        '''<remarks/>
        Code_39

        '''<remarks/>
        Code_93

        '''<remarks/>
        Code_128

        '''<remarks/>
        DataMatrix_2D

        '''<remarks/>
        MSI

        '''<remarks/>
        Other

        '''<remarks/>
        QR_Code

    End Enum

    ''' <summary>
    ''' Cancelation, with one l, is the exact XML text, and the spelling has to stay for values to
    ''' match. It is also 0, so an unset blocking reason reads as Cancelation.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")> _
    Public Enum BlockingReasonEnum

        '''<remarks/>
        Cancelation

        '''<remarks/>
        Refund

        '''<remarks/>
        Copy

        '''<remarks/>
        NewCard

        '''<remarks/>
        User

    End Enum

    ''' <summary>
    ''' Members run from Monday as 0 to Sunday as 6, then PublicHoliday as 7 and ShoppingDay as 8.
    ''' System.DayOfWeek starts with Sunday as 0, so a plain cast between the two is off by one day.
    ''' DayOfWeek.Monday is 1, which casts to Tuesday here, and DayOfWeek.Sunday is 0, which casts
    ''' to Monday. Convert by name or through an explicit table. PublicHoliday and ShoppingDay have
    ''' no System.DayOfWeek counterpart, so a conversion in that direction has to handle them
    ''' separately.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")> _
    Public Enum DayOfWeekEnum

        '''<remarks/>
        Monday

        '''<remarks/>
        Tuesday

        '''<remarks/>
        Wednesday

        '''<remarks/>
        Thursday

        '''<remarks/>
        Friday

        '''<remarks/>
        Saturday

        '''<remarks/>
        Sunday

        '''<remarks/>
        PublicHoliday

        '''<remarks/>
        ShoppingDay

    End Enum

    ''' <summary>
    ''' Mail is 0 and is the value of an unset delivery mode.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")> _
    Public Enum DeliveryModeEnum

        '''<remarks/>
        Mail

        '''<remarks/>
        Pickup

        '''<remarks/>
        Other

    End Enum

    ''' <summary>
    ''' Issued is 0, so an unset permission status reads as Issued.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")> _
    Public Enum PermissionStatusEnum

        '''<remarks/>
        Issued

        '''<remarks/>
        Consumed

        '''<remarks/>
        Blocked

        '''<remarks/>
        Renewed

        '''<remarks/>
        Expired

    End Enum

    ''' <summary>
    ''' PRICE is 0 and TARIFF is 1; an unset price type reads as PRICE.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")> _
    Public Enum PriceTypeEnum

        '''<remarks/>
        PRICE

        '''<remarks/>
        TARIFF

    End Enum

    ''' <summary>
    ''' POST_PAYMENT also appears in CalculationModeEnum. The two are separate types with different
    ''' numbers (3 here, 1 there), so they convert only by name. KEYCARD_DEPOSIT is 0 and is the
    ''' value of an unset product nature.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")> _
    Public Enum ProductNatureEnum

        '''<remarks/>
        KEYCARD_DEPOSIT

        '''<remarks/>
        CAR_SHORT_TERM_PARKING

        '''<remarks/>
        TRUCK_SHORT_TERM_PARKING

        '''<remarks/>
        POST_PAYMENT

        '''<remarks/>
        TICKET_LOSS

        '''<remarks/>
        OTHER

        '''<remarks/>
        REFUND

        '''<remarks/>
        CANCELATION_FEE

        '''<remarks/>
        CAR_RESERVATION_PARKING

    End Enum


    ''' <summary>
    ''' There is no Flags attribute and no explicit value, so the members are 0 to 3 and each value
    ''' names exactly one flag. Or-combining them yields another member rather than a set.
    ''' HybridCard (1) Or DtaNumberPrintedOn (2) is 3, which is WebShopUsageOnly. NotPrintable is 0,
    ''' so a test with And never finds it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")> _
    Public Enum FlexSpaceCardFlagsEnum

        '''<remarks/>
        NotPrintable

        '''<remarks/>
        HybridCard

        '''<remarks/>
        DtaNumberPrintedOn

        '''<remarks/>
        WebShopUsageOnly

    End Enum

    ''' <summary>
    ''' IsoId1Laminated is 0 and is the value of an unset structure.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")> _
    Public Enum FlexSpaceStructureEnum

        '''<remarks/>
        IsoId1Laminated

        '''<remarks/>
        IsoId1Plastics

        '''<remarks/>
        IsoId1Paper

        '''<remarks/>
        KeyRing

        '''<remarks/>
        KeyWrist

        '''<remarks/>
        SwatchAccess

        '''<remarks/>
        LaksSwatch

    End Enum

    ''' <summary>
    ''' NotPrintable is 5 here but 0 in FlexSpaceCardFlagsEnum. Equal names in different types carry
    ''' different numbers, so a cast between the two enums does not keep the meaning.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")> _
    Public Enum FlexSpaceThermalTypeEnum

        '''<remarks/>
        OneTimePrintableFullSize

        '''<remarks/>
        OneTimePrintablePartialSize

        '''<remarks/>
        ThermoReWriteFullSize

        '''<remarks/>
        ThermoReWritePartialSize

        '''<remarks/>
        ThermoReWriteStripe

        '''<remarks/>
        NotPrintable

    End Enum


    ''' <summary>
    ''' other is lower case here, unlike Other in DeliveryModeEnum and BarcodeSymbologyEnum. Because
    ''' matching is case-sensitive, the text of one is not accepted by the other. AnyCashDesk is 0
    ''' and so is what an unset point-of-sale type reads as.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")> _
    Public Enum PosTypeEnum

        '''<remarks/>
        AnyCashDesk

        '''<remarks/>
        AnyWebshop

        '''<remarks/>
        APS

        '''<remarks/>
        EasyCash

        '''<remarks/>
        ManualCash

        '''<remarks/>
        MAXXO

        '''<remarks/>
        OPOS

        '''<remarks/>
        ParkingEntryDevice

        '''<remarks/>
        VSM

        '''<remarks/>
        PPU

        '''<remarks/>
        Iskipass

        '''<remarks/>
        VWS

        '''<remarks/>
        MagicCube

        '''<remarks/>
        other

    End Enum

    ''' <summary>
    ''' NONE is 0, so a rounding rule that was never set reads as NONE.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")> _
    Public Enum RoundingRuleCodeEnum

        '''<remarks/>
        [NONE]

        '''<remarks/>
        ROUND_LOWER_PRECISION

        '''<remarks/>
        ROUND_HIGHER_PRECISION

        '''<remarks/>
        ROUND_NEAREST_PRECISION_UP

        '''<remarks/>
        ROUND_NEAREST_PRECISION_DOWN

    End Enum


    ''' <summary>
    ''' This enum and the data carrier enums after it use a different XML namespace from the common
    ''' ones above. The namespace is part of the XML type identity, so moving an enum to another
    ''' namespace changes what the serializer writes and expects. Unknown is 0, so an unset read
    ''' position reads as Unknown.
    ''' </summary>
    <Serializable(), _
    System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
    System.Xml.Serialization.XmlTypeAttribute([Namespace] := "http://www.skidata.com/contractor/dtaservice/v9_1/datacarrier")> _
    Public Enum ReadPositionEnum

        '''<remarks/>
        Unknown

        '''<remarks/>
        InternalAntenna

        '''<remarks/>
        ExternalAntenna

        '''<remarks/>
        BarcodeScanner

        '''<remarks/>
        MagnetReader

    End Enum

    ''' <summary>
    ''' Yes is 0 and therefore the value of an unassigned field, so a status that was never set
    ''' reads as Yes. The brackets around No only escape the Visual Basic keyword; the XML text is
    ''' No.
    ''' </summary>
    <Serializable(), _
    System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
    System.Xml.Serialization.XmlTypeAttribute([Namespace] := "http://www.skidata.com/contractor/dtaservice/v9_1/datacarrier")> _
    Public Enum CheckDataCarrierReturnStatusEnum

        '''<remarks/>
        Yes

        '''<remarks/>
        [No]

        '''<remarks/>
        AskUser

    End Enum


    ''' <summary>
    ''' Success is the first member and so has the value 0, which is also what an enum field holds
    ''' before anything is assigned. A result that was never filled in therefore reads as Success
    ''' and cannot be told apart from a real one by this value alone.
    ''' </summary>
    <Serializable(), _
    System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
    System.Xml.Serialization.XmlTypeAttribute([Namespace] := "http://www.skidata.com/contractor/dtaservice/v9_1/datacarrier")> _
    Public Enum CheckDataCarrierReturnCodeEnum

        '''<remarks/>
        Success

        '''<remarks/>
        DataCarrierNotAllowed

        '''<remarks/>
        DataCarrierEmpty

        '''<remarks/>
        PermissionNotAllowed

        '''<remarks/>
        PermissionNotExpired

        '''<remarks/>
        PermissionRemainingValue

        '''<remarks/>
        PermissionNotSoldByOwningCompany

        '''<remarks/>
        UnknownActivePermission

        '''<remarks/>
        UnspecifiedError

    End Enum
    ''' <summary>
    ''' Undefined is 0 and is what an unset unit reads as. The remaining members follow from Points
    ''' as 1 through Money as 6.
    ''' </summary>
    <Serializable(), _
    System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
    System.Xml.Serialization.XmlTypeAttribute([Namespace] := "http://www.skidata.com/contractor/dtaservice/v9_1/datacarrier")> _
    Public Enum CheckDataCarrierReturnValueUnitEnum

        '''<remarks/>
        Undefined

        '''<remarks/>
        Points

        '''<remarks/>
        Days

        '''<remarks/>
        Hours

        '''<remarks/>
        Minutes

        '''<remarks/>
        Rides

        '''<remarks/>
        Money

    End Enum

    ''' <summary>
    ''' Create is 0, so a layer action that was never set reads as Create.
    ''' </summary>
    <Serializable(), _
    System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
    System.Xml.Serialization.XmlTypeAttribute([Namespace] := "http://www.skidata.com/contractor/dtaservice/v9_1/datacarrier")> _
    Public Enum LayerActionEnum

        '''<remarks/>
        Create

        '''<remarks/>
        ConditionalCreate

        '''<remarks/>
        Read

        '''<remarks/>
        Update

        '''<remarks/>
        Delete

    End Enum

    ''' <summary>
    ''' LeftToRight is 0 and is the direction an unset field reads as.
    ''' </summary>
    <Serializable(), _
    System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
    System.Xml.Serialization.XmlTypeAttribute([Namespace] := "http://www.skidata.com/contractor/dtaservice/v9_1/datacarrier")> _
    Public Enum BarcodeDirectionEnum

        '''<remarks/>
        LeftToRight

        '''<remarks/>
        RightToLeft

        '''<remarks/>
        BottomToTop

        '''<remarks/>
        TopToBottom

    End Enum


    ''' <summary>
    ''' Jpeg is 0 and Bitmap is 1; an unset image type reads as Jpeg.
    ''' </summary>
    <Serializable(), _
    System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
    System.Xml.Serialization.XmlTypeAttribute([Namespace] := "http://www.skidata.com/contractor/dtaservice/v9_1/common")> _
    Public Enum ImageTypeEnum

        '''<remarks/>
        Jpeg

        '''<remarks/>
        Bitmap

    End Enum
    ''' <summary>
    ''' This enum and the print layout enums after it use the catalog XML namespace rather than the
    ''' common one. B2BImage is 0.
    ''' </summary>
    <Serializable(), _
    System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
    System.Xml.Serialization.XmlTypeAttribute([Namespace] := "http://www.skidata.com/contractor/dtaservice/v9_1/catalog")> _
    Public Enum BitmapPlaceHolderEnum

        '''<remarks/>
        B2BImage

        '''<remarks/>
        B2CImage

    End Enum


    ''' <summary>
    ''' Values run from Display 0 to World 6 in declaration order. System.Drawing.GraphicsUnit has
    ''' World 0, Display 1, Pixel 2, Point 3, Inch 4, Document 5 and Millimeter 6. Only the names
    ''' line up, so map by name; a cast turns Millimeter (3) into Point.
    ''' </summary>
    <Serializable(), _
    System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
    System.Xml.Serialization.XmlTypeAttribute([Namespace] := "http://www.skidata.com/contractor/dtaservice/v9_1/catalog")> _
    Public Enum GraphicsUnitEnum


        '''<remarks/>
        Display

        '''<remarks/>
        Document

        '''<remarks/>
        Inch

        '''<remarks/>
        Millimeter

        '''<remarks/>
        Pixel

        '''<remarks/>
        Point

        '''<remarks/>
        World

    End Enum

    ''' <summary>
    ''' Values follow declaration order: Bold 0, Italic 1, Regular 2, Strikeout 3, Underline 4.
    ''' System.Drawing.FontStyle has Regular 0 and bit values Bold 1, Italic 2, Underline 4 and
    ''' Strikeout 8. A numeric cast therefore picks the wrong style; for example, Regular (2)
    ''' becomes Italic. Map by name. These members are sequential rather than bit flags, so one
    ''' value holds one style and Or-combining them does not give a combined style.
    ''' </summary>
    <Serializable(), _
    System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
    System.Xml.Serialization.XmlTypeAttribute([Namespace] := "http://www.skidata.com/contractor/dtaservice/v9_1/catalog")> _
    Public Enum FontStyleEnum


        '''<remarks/>
        Bold

        '''<remarks/>
        Italic

        '''<remarks/>
        Regular

        '''<remarks/>
        Strikeout

        '''<remarks/>
        Underline

    End Enum


    ''' <summary>
    ''' [Default] is bracketed because Default is a keyword; its XML text is Default. Undefined is
    ''' 0, so a print mask usage that was never set reads as Undefined.
    ''' </summary>
    <Serializable(), _
    System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
    System.Xml.Serialization.XmlTypeAttribute([Namespace] := "http://www.skidata.com/contractor/dtaservice/v9_1/catalog")> _
    Public Enum PrintMaskUsageEnum


        '''<remarks/>
        Undefined

        '''<remarks/>
        [Default]

        '''<remarks/>
        Renewal

        '''<remarks/>
        Cancelation

        '''<remarks/>
        Update

        '''<remarks/>
        Receipt

        '''<remarks/>
        CreditNote

        '''<remarks/>
        CancelCreditNote

        '''<remarks/>
        SubsPayment

        '''<remarks/>
        Refund

        '''<remarks/>
        AddOn

    End Enum

    ''' <summary>
    ''' Optional is capitalized here, while NoOptionalMandatoryEnum sends optional in lower case.
    ''' The two types have different XML text, and neither value is accepted in place of the other.
    ''' Mandatory is 0, so an unset usage reads as Mandatory.
    ''' </summary>
    <Serializable(), _
    System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
    System.Xml.Serialization.XmlTypeAttribute([Namespace] := "http://www.skidata.com/contractor/dtaservice/v9_1/catalog")> _
    Public Enum AdditionalProductUsageEnum

        '''<remarks/>
        Mandatory

        '''<remarks/>
        Recommended

        '''<remarks/>
        [Optional]

    End Enum


    ''' <summary>
    ''' This enum uses the contact XML namespace. Male is 0, so an unset gender reads as Male.
    ''' </summary>
    <Serializable(), _
    System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
    System.Xml.Serialization.XmlTypeAttribute([Namespace] := "http://www.skidata.com/contractor/dtaservice/v9_1/contact")> _
    Public Enum GenderTypeEnum

        '''<remarks/>
        Male

        '''<remarks/>
        Female

    End Enum

    ''' <summary>
    ''' The name has no Enum suffix, unlike the others, and it sits in its own XML namespace.
    ''' MANUAL_CANCELATION keeps the single-l spelling as its XML text. PRODUCT_ORDER is 0 and is
    ''' the value of an unset order type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/sales")> _
    Public Enum OrderTypeCode

        '''<remarks/>
        PRODUCT_ORDER

        '''<remarks/>
        TICKET_RESERVATION

        '''<remarks/>
        TICKET_PRODUCTION

        '''<remarks/>
        MANUAL_CANCELATION

        '''<remarks/>
        IDENTIFICATION_REPLACEMENT

    End Enum

    ''' <summary>
    ''' Near 0, Center 1 and Far 2 match the order and values of System.Drawing.StringAlignment, so
    ''' a numeric cast keeps the meaning.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")> _
    Public Enum StringAlignmentEnum

        '''<remarks/>
        Near

        '''<remarks/>
        Center

        '''<remarks/>
        Far

    End Enum

    ''' <summary>
    ''' Undefined is 0 and is the value of an unset media type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")> _
    Public Enum TicketMediaTypeEnum

        '''<remarks/>
        Undefined

        '''<remarks/>
        Barcode

        '''<remarks/>
        Keycard

    End Enum

    <System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")> _
    Public Enum TicketEraseModeEnum

        '''<remarks/>
        Standard

    End Enum

    ''' <summary>
    ''' Values the printer fills in at sale time.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")> _
    Public Enum TextPlaceHolderEnum

        '''<remarks/>
        Barcode

        '''<remarks/>
        CashierNumber

        '''<remarks/>
        CashierName

        '''<remarks/>
        CashDeskNumber

        '''<remarks/>
        CashDeskName

        '''<remarks/>
        TicketSellerName

        '''<remarks/>
        OrderTotalPrice

        '''<remarks/>
        PermissionValidFrom

        '''<remarks/>
        PermissionValidTo

        '''<remarks/>
        OrderDate

        '''<remarks/>
        PaymentType

        '''<remarks/>
        B2BUID

        '''<remarks/>
        B2BName

        '''<remarks/>
        PermissionSerialNumber

        '''<remarks/>
        ProductTaxRate

        '''<remarks/>
        B2CIdentifier

        '''<remarks/>
        B2CLastName

        '''<remarks/>
        B2CFirstName

        '''<remarks/>
        OrderItemUnitPrice

        '''<remarks/>
        ValidityCategory

        '''<remarks/>
        B2BAddress1stLine

        '''<remarks/>
        B2BAddress2ndLine

        '''<remarks/>
        B2BAddress3rdLine

        '''<remarks/>
        B2BCity

        '''<remarks/>
        B2BZipCode

        '''<remarks/>
        B2BCountryCode

        '''<remarks/>
        B2CAddress1stLine

        '''<remarks/>
        B2CAddress2ndLine

        '''<remarks/>
        B2CAddress3rdLine

        '''<remarks/>
        B2CAddress4thLine

        '''<remarks/>
        B2CBirthDate

        '''<remarks/>
        B2CCity

        '''<remarks/>
        B2CZipCode

        '''<remarks/>
        B2CTitle

        '''<remarks/>
        B2CNationality

        '''<remarks/>
        B2CCountryCode

        '''<remarks/>
        DataCarrierChipId

        '''<remarks/>
        DataCarrierSerialNumber

        '''<remarks/>
        DataCarrierLuhnNumber

    End Enum

    <System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")> _
    Public Enum TextPrintItemConditionEnum

        '''<remarks/>
        Always

    End Enum

    ''' <summary>
    ''' Named like a member of System.Drawing.StringFormatFlags.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")> _
    Public Enum StringFormatFlagEnum

        '''<remarks/>
        DirectionRightToLeft

    End Enum

    <System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/datacarrier")> _
    Public Enum TicketSideEnum

        '''<remarks/>
        Front

    End Enum

    <System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")> _
    Public Enum ValidationTypeEnum

        '''<remarks/>
        Undefined

    End Enum

    <System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/permission")> _
    Public Enum UsageEnum

        '''<remarks/>
        Undefined

    End Enum

    ''' <summary>
    ''' Day is 0 and is the value of an unset unit.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")> _
    Public Enum ValueUnitEnum

        '''<remarks/>
        Day

        '''<remarks/>
        Point

        '''<remarks/>
        Season

        '''<remarks/>
        Year

    End Enum

End Namespace

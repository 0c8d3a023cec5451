Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.Management

Partial Module USBKeyMod

#Region "USBKey Auto Update "

    Private Sub AutoUpdateCodesForAPS(ByRef CheckKeyID As Integer, ByRef KeyIDFound As Boolean, ByRef ByteArray() As Byte)
        KeyIDFound = False

        Dim sChk1 As Integer, sChk2 As Integer, CheckSum As Integer
        Dim SerialNumber() As String
        Dim EnCrypted() As String
        Dim I As Integer
        Dim MaxSerial As Integer = 0

        MaxSerial = 1

        ReDim SerialNumber(MaxSerial)
        ReDim EnCrypted(MaxSerial)

        SerialNumber(1) = "C35EDA798A809CBB"
        EnCrypted(1) = "85F24A10243E192113"


        ByteArray(0) = 0
        ByteArray(1) = 0
        ByteArray(2) = 0
        ByteArray(3) = 0
        ByteArray(4) = 0
        ByteArray(5) = 0

        For I = 1 To MaxSerial
            Try
                Dim CrefDat As String
                CrefDat = CodeBase.ENCRYP.Crypt("D", CodeBase.ENCRYP.GetKey(1), SerialNumber(I))

                If CrefDat = "LASTKEY" Then Exit For

                CheckSum = Common.CLong(CrefDat, False)
                sChk1 = CodeBase.Common.GetCRCValue(CrefDat)
                CrefDat = CodeBase.ENCRYP.Crypt("D", CodeBase.ENCRYP.GetKey(2), EnCrypted(I))

                sChk2 = Common.CLong(CrefDat, False)

                If (sChk1 = sChk2) Then
                    If (CheckSum = CheckKeyID) Then

                        KeyIDFound = True
                        Exit For
                    End If
                End If
            Catch ex As Exception

            End Try
        Next I
    End Sub

    Private Sub AutoUpdateCodesForANS(ByRef CheckKeyID As Integer, ByRef KeyIDFound As Boolean, ByRef ByteArray() As Byte)
        KeyIDFound = False

        Dim sChk1 As Integer, sChk2 As Integer, CheckSum As Integer
        Dim SerialNumber() As String
        Dim EnCrypted() As String
        Dim I As Integer
        Dim MaxSerial As Integer = 0

        MaxSerial = 1

        ReDim SerialNumber(MaxSerial)
        ReDim EnCrypted(MaxSerial)

        SerialNumber(1) = "C35EDA798A809CBB"
        EnCrypted(1) = "85F24A10243E192113"


        ByteArray(0) = 0
        ByteArray(1) = 0
        ByteArray(2) = 0
        ByteArray(3) = 0
        ByteArray(4) = 0
        ByteArray(5) = 0

        For I = 1 To MaxSerial
            Try
                Dim CrefDat As String
                CrefDat = CodeBase.ENCRYP.Crypt("D", CodeBase.ENCRYP.GetKey(1), SerialNumber(I))

                If CrefDat = "LASTKEY" Then Exit For

                CheckSum = Common.CLong(CrefDat, False)
                sChk1 = CodeBase.Common.GetCRCValue(CrefDat)
                CrefDat = CodeBase.ENCRYP.Crypt("D", CodeBase.ENCRYP.GetKey(2), EnCrypted(I))

                sChk2 = Common.CLong(CrefDat, False)

                If (sChk1 = sChk2) Then
                    If (CheckSum = CheckKeyID) Then

                        KeyIDFound = True
                        Exit For
                    End If
                End If
            Catch ex As Exception

            End Try
        Next I
    End Sub

    Private Sub AutoUpdateCodesForSSL(ByRef CheckKeyID As Integer, ByRef KeyIDFound As Boolean, ByRef ByteArray() As Byte)
        KeyIDFound = False

        Dim sChk1 As Integer, sChk2 As Integer, CheckSum As Integer
        Dim SerialNumber() As String
        Dim EnCrypted() As String
        Dim I As Integer
        Dim MaxSerial As Integer = 0

        MaxSerial = 24

        ReDim SerialNumber(MaxSerial)
        ReDim EnCrypted(MaxSerial)

        SerialNumber(1) = "EB50CCAA9A999681FC"
        EnCrypted(1) = "16 852E978CD6DC9B784D4"
        SerialNumber(2) = "DA4236382C 867D5432B"
        EnCrypted(2) = "42243C 253E17BC2BC9CBA8B"
        SerialNumber(3) = "B3A89B85FD60CB4BC5AE"
        EnCrypted(3) = "057DDD78C99FBB86FD4613"
        SerialNumber(4) = "0772EE77EA4EDF5FD056"
        EnCrypted(4) = "F26BC894AF86D268D06CCD"
        SerialNumber(5) = "0B F 46CDA462612 66D"
        EnCrypted(5) = "9B98B882DC76C39585"
        SerialNumber(6) = "46322F3221 26AD549D7"
        EnCrypted(6) = "7BE375C29EB284D642112D"
        SerialNumber(7) = "3C3D363E363B2B2D23 0"
        EnCrypted(7) = "18 15AFE56EC72CF49E9"
        SerialNumber(8) = "D047C5A29C9B8A8F82E2"
        EnCrypted(8) = "53C79EBE90AC8FA997"
        SerialNumber(9) = "2017 F16 F1517 074FA"
        EnCrypted(9) = "E0451F3C 85FFF5BDA67F04E"
        SerialNumber(10) = "3F3628 E 562CC4FC6AD"
        EnCrypted(10) = "74EA4A102E 35CFC7BD9"
        SerialNumber(11) = "191C1114 D131A 176F9"
        EnCrypted(11) = "5CC695A3BC95AA8CF44216"
        SerialNumber(12) = "61D4482C23 16DD14024"
        EnCrypted(12) = "E45DF95EF04619231E2633"
        SerialNumber(13) = "FB63D35ACC53DC5CD55DD6"
        EnCrypted(13) = "8EF4421A35 35CE35EFF5B"
        SerialNumber(14) = "9F9E979F95909C9C909E93"
        EnCrypted(14) = "D64FE94FE17FC09B87D367FE"
        SerialNumber(15) = "9588F97BEA71FD79EF70EE"
        EnCrypted(15) = "0A70CB6BFA56E07EFC4711"
        SerialNumber(16) = "5AC5BCA39293908D80E55F"
        EnCrypted(16) = "DE5FFF56EE401A3C2431"
        SerialNumber(17) = "AA958E9483EF7BFE73F36A"
        EnCrypted(17) = "3B2331 F223E1821192634"
        SerialNumber(18) = "312C26 C 663C2B5A98CF8"
        EnCrypted(18) = "69D162FD56E971C7BC99A3"
        SerialNumber(19) = "D94538382A 960DD56DC55"
        EnCrypted(19) = "1F1B2633 B5BE178E27FC1"
        SerialNumber(20) = "BCA39E80F57DF664D25BD7"
        EnCrypted(20) = "0E74C09CB58DD265DE7CDE"
        SerialNumber(21) = "57C6BBA39F83E056C3ADA4"
        EnCrypted(21) = "18 E56E77DD266F763F047E7"
        SerialNumber(22) = "F767E5403339292C24 370"
        EnCrypted(22) = "31152F 95BF7401F1F3C1B34"
        SerialNumber(23) = "EF6CD85AC954D14739261E"
        EnCrypted(23) = "65DD66F84D1925352232 7"
        SerialNumber(24) = "1C262222312937DE"
        EnCrypted(24) = "38273E1C283A1D3D3F"


        ByteArray(0) = 0
        ByteArray(1) = 0
        ByteArray(2) = 0
        ByteArray(3) = 0
        ByteArray(4) = 0
        ByteArray(5) = 0

        For I = 1 To MaxSerial
            Try
                Dim CrefDat As String
                CrefDat = CodeBase.ENCRYP.Crypt("D", CodeBase.ENCRYP.GetKey(1), SerialNumber(I))

                If CrefDat = "LASTKEY" Then Exit For

                CheckSum = Common.CLong(CrefDat, False)
                sChk1 = CodeBase.Common.GetCRCValue(CrefDat)
                CrefDat = CodeBase.ENCRYP.Crypt("D", CodeBase.ENCRYP.GetKey(2), EnCrypted(I))

                sChk2 = Common.CLong(CrefDat, False)

                If (sChk1 = sChk2) Then
                    If (CheckSum = CheckKeyID) Then

                        KeyIDFound = True
                        Exit For
                    End If
                End If
            Catch ex As Exception

            End Try
        Next I
    End Sub

    Private Sub AutoUpdateCodesForGSC(ByRef CheckKeyID As Integer, ByRef KeyIDFound As Boolean, ByRef ByteArray() As Byte)
        KeyIDFound = False

        Dim sChk1 As Integer, sChk2 As Integer, CheckSum As Integer
        Dim SerialNumber() As String
        Dim EnCrypted() As String
        Dim I As Integer
        Dim MaxSerial As Integer = 0


        MaxSerial = 94

        ReDim SerialNumber(MaxSerial)
        ReDim EnCrypted(MaxSerial)

        SerialNumber(1) = "9A85FD62DF452519 B"
        EnCrypted(1) = "B7AF8AD462FD5BE25EFC41"
        SerialNumber(2) = "37261A 67EE44C312D"
        EnCrypted(2) = "F861FE59EA79C09486D667"
        SerialNumber(3) = "71ED62C4B0B7B4A39E"
        EnCrypted(3) = "443A 457EB79C2948CAB8F"
        SerialNumber(4) = "017CE974E34DDF5DD153"
        EnCrypted(4) = "4638183F1F35 45BC591A7"
        SerialNumber(5) = "9588FC61DD47231D151E"
        EnCrypted(5) = "E95CFD411D32 C2D2F 951"
        SerialNumber(6) = "7CE057DE55DD4F3122 3"
        EnCrypted(6) = "A698A0BB88DF7EDE59E570C7"
        SerialNumber(7) = "3C20171C121E 870E34F"
        EnCrypted(7) = "A39BA5B282D268F26EF74017"
        SerialNumber(8) = "AEAEA58AFB78E96EE548"
        EnCrypted(8) = "5BC395A6BE92A4B4A7B488"
        SerialNumber(9) = "F667DA59CC55DE5BD75C"
        EnCrypted(9) = "E25BFB5EF04EEF4BCA92A7"
        SerialNumber(10) = "2A12 F14 369C3B2ACB6"
        EnCrypted(10) = "25192736 959E074EE4815"
        SerialNumber(11) = "3627121F1F 56CEB65CC"
        EnCrypted(11) = "6BD36CF1411726312E 92E 6"
        SerialNumber(12) = "5BC0B4B2A38E9A84FE62"
        EnCrypted(12) = "A185D563F3431B392532 9"
        SerialNumber(13) = "C0BBB7BCB3B6B2A79F98"
        EnCrypted(13) = "4331 F2F F2636 A 855"
        SerialNumber(14) = "3F3A363E30372911 C14"
        EnCrypted(14) = "FF79C099B789D560D866F4"
        SerialNumber(15) = "2F2B191B C6AC3B4A8B7"
        EnCrypted(15) = "64DD66F64A183E18 452E7"
        SerialNumber(16) = "6FEB5BC5B1BCACAC989B"
        EnCrypted(16) = "E555E772CC66F34436"
        SerialNumber(17) = "51C9442D25 365D64ED5"
        EnCrypted(17) = "D44D172033 05FF87BC6"
        SerialNumber(18) = "85F568C9472B 475EF7E"
        EnCrypted(18) = "AE90A8B797AB8BAD94A5B58B"
        SerialNumber(19) = "8F8B86EF65C95BDA57DE"
        EnCrypted(19) = "C6B899A5BB89AD88F54418"
        SerialNumber(20) = "B4A4999B979C898E82E1"
        EnCrypted(20) = "938BD561FF54E57AFA58E47B"
        SerialNumber(21) = "4ACE4D281E1B14 87BE4"
        EnCrypted(21) = "64DA65F74F1B213A3A182031"
        SerialNumber(22) = "0179F766D05CD442373B"
        EnCrypted(22) = "5ACC94A7B98DD264DC66F449"
        SerialNumber(23) = "2116 F16 A17 9 F D69"
        EnCrypted(23) = "EE57E578CD66F44133 A50"
        SerialNumber(24) = "62D7492B1C1915 07DE5"
        EnCrypted(24) = "A897A1B48BD97CC1B281"
        SerialNumber(25) = "423728 C7BFA6AEE6DCA"
        EnCrypted(25) = "C6B18EAE85D16CC9B282"
        SerialNumber(26) = "AEABA68D87959C9F9591"
        EnCrypted(26) = "D84DEC4FE27CDA60DA62FA"
        SerialNumber(27) = "E76EE342313D2F11 D13"
        EnCrypted(27) = "E96BC997ACBB9CA292AE"
        SerialNumber(28) = "0F 673F06DF672EB59D8"
        EnCrypted(28) = "84FA451B2B3A 555CC6CF1"
        SerialNumber(29) = "0C B7EE051D250CD422E"
        EnCrypted(29) = "281E3B1D37 F50EF6BF544"
        SerialNumber(30) = "8C8BFB7AF67BF767D250"
        EnCrypted(30) = "4A30 A2C38 955E05DFD58"
        SerialNumber(31) = "76E150D54FD556C3B1BD"
        EnCrypted(31) = "4638 05DF74FEF4BCA94A5BA"
        SerialNumber(32) = "4EC945211D 460DE5DD8"
        EnCrypted(32) = "2C152C C2430 952C391A6"
        SerialNumber(33) = "FF77E84CC755D4443230"
        EnCrypted(33) = "1C 25AE170C499BFBB9AA0B3"
        SerialNumber(34) = "CB4BC7AFA08D9D9A979D"
        EnCrypted(34) = "C4BD84D86EFA5CFC7AC797"
        SerialNumber(35) = "D65ED05FD050D1443332"
        EnCrypted(35) = "3D253C1E35 C52EA50"
        SerialNumber(36) = "CB4BC6AEA187E358CE55"
        EnCrypted(36) = "D8411D3D112639 37EC693"
        SerialNumber(37) = "F864D155CC56D741333020"
        EnCrypted(37) = "E35EFF57EA7FDB61D26F"
        SerialNumber(38) = "7AE553D04126 477EF7EF3"
        EnCrypted(38) = "A39BBA9CB388AF8B89D767"
        SerialNumber(39) = "68D74DD5492A 377EB77E0"
        EnCrypted(39) = "0773CD6FC79EA1BAA6B2"
        SerialNumber(40) = "79E450D24CD752C9B8BDAA"
        EnCrypted(40) = "ED54EF471C31 957C09F"
        SerialNumber(41) = "5AC5B3B1A281EC6FED493A"
        EnCrypted(41) = "0F77C19CAABA9DA39DBB9DB7"
        SerialNumber(42) = "2716 262DF4DDC5FCAADA7"
        EnCrypted(42) = "B7AF8DAFB88EABB3A7B186"
        SerialNumber(43) = "302F25 E 36EFE7FF766D8"
        EnCrypted(43) = "988EA98FD874CA6DEF4F"
        SerialNumber(44) = "ED51C7AA999C9482FF6EE3"
        EnCrypted(44) = "34203E1C2938 059DA"
        SerialNumber(45) = "82FD6AF56FF07FF66BCA43"
        EnCrypted(45) = "6FD760F64B1F3D1F1B223A C"
        SerialNumber(46) = "D14D3B231E 06BD14FDF5F"
        EnCrypted(46) = "FD60F844132F 953CC68F141"
        SerialNumber(47) = "2817 C17 C6AFA7CEA75EC"
        EnCrypted(47) = "918DAA8DA7BC9FBFB8"
        SerialNumber(48) = "027DEA74E349201B17 7 7"
        EnCrypted(48) = "79E171C79BAF8FAEA989D1"
        SerialNumber(49) = "4B3220 77DE4443B353F35"
        EnCrypted(49) = "CE4B122432 354E955E279"
        SerialNumber(50) = "4FCE472F27 919 570F26E"
        EnCrypted(50) = "78E270CF67F95EFF78C19A"
        SerialNumber(51) = "BBA2909182EE7BFE76FD70"
        EnCrypted(51) = "F26BF5441F31 75AC669F540"
        SerialNumber(52) = "48372F3123 06BEF60C5BF"
        EnCrypted(52) = "261C2630 25CFE5CDB7BC2"
        SerialNumber(53) = "443B2B3323 962D94B281B"
        EnCrypted(53) = "C8B281DD71C798A793A2B9"
        SerialNumber(54) = "948BFA7AEC48D8413D221F"
        EnCrypted(54) = "57C391AC82D26CCC49EB70"
        SerialNumber(55) = "1B 273F262CE5BDA49D756"
        EnCrypted(55) = "52C893A2B38EA8B7BB85D3"
        SerialNumber(56) = "F569D85BD55BCD4B3B2511"
        EnCrypted(56) = "3B233D 35DF5421B 652EA78"
        SerialNumber(57) = "A59889E859D955C7BBA691"
        EnCrypted(57) = "C0BA83D96AFB5BFF73CC"
        SerialNumber(58) = "413C353C363933241D 57A"
        EnCrypted(58) = "6BEA72C590A78FA897A3"
        SerialNumber(59) = "15 879E550DC56C3B3BEB4"
        EnCrypted(59) = "E35AE570C49CBC9D98A7B7"
        SerialNumber(60) = "A19C949081E1423522 F 3"
        EnCrypted(60) = "1076CE6BC499A4B9BB9BA5B2"
        SerialNumber(61) = "312C24 F 369C7B3A28DF9"
        EnCrypted(61) = "1A 051ED421D3C 370"
        SerialNumber(62) = "18 779F968CF59C2BCA698"
        EnCrypted(62) = "A99DBB82D363F7443D1F3E"
        SerialNumber(63) = "0679EB75E04FDE59CF54CF"
        EnCrypted(63) = "D54CEC4EE17ED962DD7D"
        SerialNumber(64) = "AE9183EE64C2AEA99A8787"
        EnCrypted(64) = "8CF24DEB431823312A35 858"
        SerialNumber(65) = "F864DC433137322B24 F 5"
        EnCrypted(65) = "AB97A0B897AF89AFAC8AAE"
        SerialNumber(66) = "2B12 26CD85ECC4EC2ADA7"
        EnCrypted(66) = "ED6CC894AABF97A19EBA"
        SerialNumber(67) = "66D955D04FD45FDC53DB4B"
        EnCrypted(67) = "372F 953EC42182219391F36"
        SerialNumber(68) = "F36BE44FC1A68E88FB66DF"
        EnCrypted(68) = "6CD26DCA66FF5BFF7AD97C"
        SerialNumber(69) = "F16DE64CC2AEBEBAB4BBB7"
        EnCrypted(69) = "A59DA4B581D366F762FE5B"
        SerialNumber(70) = "D9453E24131F 873EF76E8"
        EnCrypted(70) = "047AC698A985D16BD767F5"
        SerialNumber(71) = "F767D858C8AC86F56CF56E"
        EnCrypted(71) = "9688D265F1411B221D2637"
        SerialNumber(72) = "A29D969989959E80F371EF"
        EnCrypted(72) = "17 F2F B59EA73CBB58FA8"
        SerialNumber(73) = "E955C9AEA489E652C1A69B"
        EnCrypted(73) = "9E84D269FD53EA72E94AEC"
        SerialNumber(74) = "87F66BCC4329 673EF70E6"
        EnCrypted(74) = "E059E373C49EBF82FF50E6"
        SerialNumber(75) = "2914 E16 062CAB2AD8985"
        EnCrypted(75) = "9189D262F24FE74C34 456"
        SerialNumber(76) = "4E312D362E34302B1A1C B"
        EnCrypted(76) = "5DC593AD83DC7ADE5EFA5E"
        SerialNumber(77) = "7CE35EC5BBA18CF36CCAB9"
        EnCrypted(77) = "61C59FBE90A3BA9F9ABA84D2"
        SerialNumber(78) = "5DC0B2BCAAB5BFBFAA8DFA"
        EnCrypted(78) = "89F142182D 651EC6AF342"
        SerialNumber(79) = "4D302D 9 56FC6B3A186F0"
        EnCrypted(79) = "ED50E875CF65F34537 059EA"
        SerialNumber(80) = "F767DA473C25 578EB4B38"
        EnCrypted(80) = "057CC594A3BD9BBFB987AE"
        SerialNumber(81) = "70EF6DF469C9A3978D9185"
        EnCrypted(81) = "F36EF742142F30 C77C395"
        SerialNumber(82) = "DB433E2210171E1F1111 1"
        EnCrypted(82) = "047EDB7DD162FA433F1B25"
        SerialNumber(83) = "AD908D9282ED7EE15CC5B2"
        EnCrypted(83) = "E459E27DD76ACC6BEA75C89F"
        SerialNumber(84) = "D34BC657CE54DF5DD558CA"
        EnCrypted(84) = "B1A9B787DA6BF4473C1B21"
        SerialNumber(85) = "69D44B2B18 462D54E291A"
        EnCrypted(85) = "ED50E84FE57ADE7CFA58FF5F"
        SerialNumber(86) = "201F1D 579FC68D642221F"
        EnCrypted(86) = "E25BE574CF63F54BC993AA85"
        SerialNumber(87) = "403F3D24111F B73E14EC1"
        EnCrypted(87) = "77EF48112231 556C695A6BB"
        SerialNumber(88) = "81FD6BCA442939231212 C"
        EnCrypted(88) = "C6B883D875C993AA96AF8D"
        SerialNumber(89) = "CAB2A78D81EC78E352D44C"
        EnCrypted(89) = "E558E07FD76DCC69D66ECF6E"
        SerialNumber(90) = "CCB0A58E86EE7EE05FC7BC"
        EnCrypted(90) = "F66FC997A9BD9CA093A0BF93"
        SerialNumber(91) = "71ED5BC6BAB8B3A99B9C95"
        EnCrypted(91) = "40263E1A35 255E55DE673CD"
        SerialNumber(92) = "2D11 46ADC402116 D69DD"
        EnCrypted(92) = "A39BA5B380DD7DDF5AE573C2"
        SerialNumber(93) = "2A12 661D453D24AC6AEA5"
        EnCrypted(93) = "4638 555E077C69687D763"
        SerialNumber(94) = "AAB8BC47DC7D9BBA"
        EnCrypted(94) = "3D3A 359EB4611292B"

        ByteArray(0) = 0
        ByteArray(1) = 0
        ByteArray(2) = 0
        ByteArray(3) = 0
        ByteArray(4) = 0
        ByteArray(5) = 0

        For I = 1 To MaxSerial
            Try
                Dim CrefDat As String
                CrefDat = CodeBase.ENCRYP.Crypt("D", CodeBase.ENCRYP.GetKey(1), SerialNumber(I))

                If CrefDat = "LASTKEY" Then Exit For

                CheckSum = Common.CLong(CrefDat, False)
                sChk1 = CodeBase.Common.GetCRCValue(CrefDat)
                CrefDat = CodeBase.ENCRYP.Crypt("D", CodeBase.ENCRYP.GetKey(2), EnCrypted(I))

                sChk2 = Common.CLong(CrefDat, False)

                If (sChk1 = sChk2) Then
                    If (CheckSum = CheckKeyID) Then

                        KeyIDFound = True
                        Exit For
                    End If
                End If
            Catch ex As Exception

            End Try
        Next I
    End Sub

    Private Sub AutoUpdateCodesForXTS(ByRef CheckKeyID As Integer, ByRef KeyIDFound As Boolean, ByRef ByteArray() As Byte)
        KeyIDFound = False

        Dim sChk1 As Integer, sChk2 As Integer, CheckSum As Integer
        Dim SerialNumber() As String
        Dim EnCrypted() As String
        Dim I As Integer
        Dim MaxSerial As Integer = 71

        ReDim SerialNumber(MaxSerial)
        ReDim EnCrypted(MaxSerial)

        SerialNumber(1) = "D348C4A292919E9994"
        EnCrypted(1) = "A39BA7B280D565F16ECD6A"
        SerialNumber(2) = "16 478FB74FE6CEF63"
        EnCrypted(2) = "F36AF24510253A 371CC6C"
        SerialNumber(3) = "64DB49D54120 07DF173"
        EnCrypted(3) = "81E576C19DAB8EADABB781"
        SerialNumber(4) = "9A85F37AF47CF669D959"
        EnCrypted(4) = "291D3C 35BF04DEC6FC96E"
        SerialNumber(5) = "3C201411 363C2BCB7BE"
        EnCrypted(5) = "0C72CA6EC59CA2BAA6B086D1"
        SerialNumber(6) = "302C21 372F07AFE73F1"
        EnCrypted(6) = "A79FBF9DB18EAF88F54EEB"
        SerialNumber(7) = "5DDE55D1432E3A241E 3"
        EnCrypted(7) = "483E1C3D 958E64DC969F0"
        SerialNumber(8) = "DE5CCAAA9A87998785E2"
        EnCrypted(8) = "097DC697A9BB84D7401027"
        SerialNumber(9) = "CD4C3A3829 A18 779E5"
        EnCrypted(9) = "6CE849172A39 15ADB65"
        SerialNumber(10) = "DD5DD45AD458D14C3838"
        EnCrypted(10) = "53CE69F4401C223A"
        SerialNumber(11) = "BFBAB4BFB0B5B3A49295"
        EnCrypted(11) = "73E17EDE7FD665FB7EDB"
        SerialNumber(12) = "8B8E82E25BD84BCF4DD3"
        EnCrypted(12) = "1D 45DFA55EF4EE857E477"
        SerialNumber(13) = "9484F37CEA76F663D151"
        EnCrypted(13) = "FC7EDE7DD163F64131"
        SerialNumber(14) = "8A8E80E150D457C4BDA6"
        EnCrypted(14) = "9981DB7DD66CF34735 0"
        SerialNumber(15) = "1F1B161F1618 9 C 66F"
        EnCrypted(15) = "D449E875CB99BD9885D566"
        SerialNumber(16) = "A199949082E14FC8472C"
        EnCrypted(16) = "62C49CBB95A1B884F04EEE41"
        SerialNumber(17) = "F663D95BCBAEB9A59E81"
        EnCrypted(17) = "F568F04B1C2834 775C595AC"
        SerialNumber(18) = "D1473E2719 464D2492D"
        EnCrypted(18) = "DD401C2233 357E350E970"
        SerialNumber(19) = "1A1F161E 96CC64EC3AF"
        EnCrypted(19) = "9D9AA2B58AD87DC0B380"
        SerialNumber(20) = "B4A59E86F965C3B5AC8A"
        EnCrypted(20) = "DC411B2332 655EA50E178D7"
        SerialNumber(21) = "2116 B15 063C3B4AFB0"
        EnCrypted(21) = "58C768F1451F3C18 35F"
        SerialNumber(22) = "17 172FD68F573E25DC6"
        EnCrypted(22) = "8B8BAAB087DC7BDC5FFE"
        SerialNumber(23) = "13 578FE74FE61DF52DE"
        EnCrypted(23) = "2D2834 A59E84EEC6FCD"
        SerialNumber(24) = "F87CE949C5AEBBA0959C"
        EnCrypted(24) = "BCA2BA84D262FD5CC594A9"
        SerialNumber(25) = "E96DD8453D26 576EA75"
        EnCrypted(25) = "B7AF8AACB888D767DC67F5"
        SerialNumber(26) = "9184F272E3402019 F1F"
        EnCrypted(26) = "A086DE7CC89FBF9885D167F8"
        SerialNumber(27) = "0B A 561DD47251B1114"
        EnCrypted(27) = "8F8AD364FC49102B2A36 3"
        SerialNumber(28) = "A69182E056DD4A3528 F"
        EnCrypted(28) = "D0B684D56EC09CA193ACB2"
        SerialNumber(29) = "79FC71FF7FE6463027 E"
        EnCrypted(29) = "B2A8B18BD868F6413A"
        SerialNumber(30) = "71E458DC52D653CBBBB9"
        EnCrypted(30) = "B3AF8BAF8FA4BB9D84DC7A"
        SerialNumber(31) = "D4483D3A3738292E26 D 3"
        EnCrypted(31) = "F069C86CC591A9B4A7B3"
        SerialNumber(32) = "BBA2979C969D8D8CFA63DE"
        EnCrypted(32) = "16 829 F203D1A3C38 45B"
        SerialNumber(33) = "DB43363C28 C1D 171F361"
        EnCrypted(33) = "AB97A5B988DC7DC2B9"
        SerialNumber(34) = "85F86CF668CBA29688EB5B"
        EnCrypted(34) = "62D863F84DE47ADD5AE6"
        SerialNumber(35) = "65D84CD6482B 772E34136"
        EnCrypted(35) = "82F842152E 357E551EE"
        SerialNumber(36) = "027DE8483F24 07BEE4838"
        EnCrypted(36) = "C3B78ED066F343181A"
        SerialNumber(37) = "3D201410 F121B 57FE153"
        EnCrypted(37) = "A39EBB83D463FA5FDF7D"
        SerialNumber(38) = "CAB5A38E85E04BCD432B26"
        EnCrypted(38) = "0F D2D F263D1B2211"
        SerialNumber(39) = "5EC1B7B8ADB6B2A5999C92"
        EnCrypted(39) = "493D 751E176C6968CD566F0"
        SerialNumber(40) = "46392F3F323C372518 679"
        EnCrypted(40) = "70D661FC4AE671CB4B162330"
        SerialNumber(41) = "9B82F17DEA76FF7BF766D8"
        EnCrypted(41) = "6DD565F34E1A24352230 8"
        SerialNumber(42) = "0E71E648C7A987F263CD40"
        EnCrypted(42) = "ED50E874CD60F85FDC7DDD68"
        SerialNumber(43) = "BFBEB4BAACB0BBBEB7BCB7"
        EnCrypted(43) = "4238 757E87FC09F9BBA81"
        SerialNumber(44) = "F26ADB5ACAAFBDBDB3BBB6"
        EnCrypted(44) = "84FA45122E 35CFF7AC497AE"
        SerialNumber(45) = "9588F97BEB49DB5CD658C9"
        EnCrypted(45) = "FD64F04CE273CC6FEF401C"
        SerialNumber(46) = "2518 96CD9462017 D13 B"
        EnCrypted(46) = "0179C295A0B383D859E372"
        SerialNumber(47) = "201F161B171F 872EC74E3"
        EnCrypted(47) = "D54C15273D1621352631"
        SerialNumber(48) = "A59888EC64C2A29582EF62"
        EnCrypted(48) = "9E80D861FE5CE17FFD5CE274"
        SerialNumber(49) = "2B12 261D15ECA4FC6A99D"
        EnCrypted(49) = "CBB786D669C495AAA9"
        SerialNumber(50) = "D5493B251F 560DD51D241"
        EnCrypted(50) = "1A 05BFF5FF74014 757E3"
        SerialNumber(51) = "85F86ACB4423 D E 26CDB"
        EnCrypted(51) = "097DC795AA87D366DD7CDA6A"
        SerialNumber(52) = "B9A49F86F87FEE68DA463B"
        EnCrypted(52) = "4C32 A2F 351E971EF4EEA43"
        SerialNumber(53) = "8BF26CC8472C 472ED74E1"
        EnCrypted(53) = "2D112B C253E1D39213E18"
        SerialNumber(54) = "1C 37CE650D25CDF52D449"
        EnCrypted(54) = "C6B884DA76CA6BF26FCC6F"
        SerialNumber(55) = "7EE15DC2B0B2BDA39C9997"
        EnCrypted(55) = "037BDB7CC899A5B5A3BD9A"
        SerialNumber(56) = "FD61DD59C957D44433342D"
        EnCrypted(56) = "C0BA98A2B489D464DF70C6"
        SerialNumber(57) = "55C845221E 261D64BD540"
        EnCrypted(57) = "55CD97BE89DB61FC64F443"
        SerialNumber(58) = "968985EF66C8A09C979F9F"
        EnCrypted(58) = "A49EB99CA884D261DF70CA"
        SerialNumber(59) = "DF5FD350CE5DCCB3A180FF"
        EnCrypted(59) = "FA67F7471A37 757C191AB"
        SerialNumber(60) = "15 87AF96AC8A4978EE85E"
        EnCrypted(60) = "D44DEB72CE60F75CD966F5"
        SerialNumber(61) = "4FCE432B1B 46CD0442314"
        EnCrypted(61) = "1E 454E67ED77FC2BD84D2"
        SerialNumber(62) = "75E864C2BCA48D8AFE78EE"
        EnCrypted(62) = "22 45CE073C098A193AC8DA6"
        SerialNumber(63) = "0877EA75ED75FC7EF67BF7"
        EnCrypted(63) = "5BC792A787DF7CC2B882DC"
        SerialNumber(64) = "BFBEB3BCA88B9D80F27EE9"
        EnCrypted(64) = "1B 35CE271C393A19CA4BB8C"
        SerialNumber(65) = "47362B3322 16AD3422C26"
        EnCrypted(65) = "17 351ED43132C C77C496"
        SerialNumber(66) = "89F46BF776F371EF65CF41"
        EnCrypted(66) = "67DF78C291AC8CD1421A253A"
        SerialNumber(67) = "047BF17FF665C1BDABB5AA"
        EnCrypted(67) = "ED50E84EE57DD97DFF5FFC54"
        SerialNumber(68) = "0777E2413D20 D C7AFC74"
        EnCrypted(68) = "C8BE86D86DFA5EF866FF5DF1"
        SerialNumber(69) = "A79782EF60C6A19B95928F"
        EnCrypted(69) = "78EE49112E3B1C22192236 A"
        SerialNumber(70) = "CF4C383B28 A67D0432C18"
        EnCrypted(70) = "14 E56E87DC995A592A2B7"
        SerialNumber(71) = "34CE55FF13 B 92C"
        EnCrypted(71) = "E757EE4DE77ADD7CF8"

        ByteArray(0) = 0
        ByteArray(1) = 0
        ByteArray(2) = 0
        ByteArray(3) = 0
        ByteArray(4) = 0
        ByteArray(5) = 0

        For I = 1 To MaxSerial
            Try
                Dim CrefDat As String
                CrefDat = CodeBase.ENCRYP.Crypt("D", CodeBase.ENCRYP.GetKey(1), SerialNumber(I))

                If CrefDat = "LASTKEY" Then Exit For

                CheckSum = Common.CLong(CrefDat, False)
                sChk1 = CodeBase.Common.GetCRCValue(CrefDat)
                CrefDat = CodeBase.ENCRYP.Crypt("D", CodeBase.ENCRYP.GetKey(2), EnCrypted(I))

                sChk2 = Common.CLong(CrefDat, False)

                If (sChk1 = sChk2) Then
                    If (CheckSum = CheckKeyID) Then

                        KeyIDFound = True
                        Exit For
                    End If
                End If
            Catch ex As Exception

            End Try
        Next I
    End Sub

#End Region

End Module

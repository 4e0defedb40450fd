using MiteRio;
namespace MiteRio
{
    [global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class FRM_M33_001 : FRM_COM01_001
    {
        public enum enmCol
        {
            HenkoFlg = 0,
            DelBtn = 1,
            Cd = 2,
            Nm1 = 3,
            Nm2 = 4,
            KeisyoNm = 5,
            Rm = 6,
            Km = 7,
            PostNo = 8,
            Adr1 = 9,
            Adr2 = 10,
            Adr3 = 11,
            Adr4 = 12,
            Telno = 13,
            Faxno = 14,
            Mail = 15,
            Url = 16,
            TokskCd = 17,
            TokskRm = 18,
            JigyouCd = 19,
            JigyouRm = 20,
            UnsouCd = 21,
            UnsouRm = 22,
            Bikou = 23,
            SiyoKbn = 24,
            SiyoKbnNm = 25,
            Hindo = 26,
            TrkYmd = 27,
            MntYmd = 28,
            Inpman = 29,
            Cnter = 30,
        }

        public enum enmTaisyo
        {
            Itiran = 0,
            Kobetu = 1,
        }
    }
}

namespace MerchantBLLWPF.Modelos
{
    /// <summary>99Minutos label reply (guide/order): the label as base64 text, in Python bytes notation b'...'.</summary>
    public class AttributesRespuestaEtiquetaPdf99Minutos
    {
        public string Pdf { get; set; }
    }
}

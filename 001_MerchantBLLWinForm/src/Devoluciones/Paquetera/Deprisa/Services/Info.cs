/*
 * Empty type for responseDP.info, so any fields in that JSON object are dropped.
 */
namespace MerchantBLLWinForm.Devoluciones.Paquetera.Deprisa.Services;

public class Info
{
}

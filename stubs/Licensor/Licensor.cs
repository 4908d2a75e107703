// Stand-in for the licence component Licensor.Licensor, whose server this machine can't reach:
// it always refuses with -6 (activation required). No setting, date or key makes it pass.
namespace Licensor
{
    public class Licensor
    {
        public bool ServiceMode { get; set; }

        public string ErrorMsg { get; private set; } = "";

        public int ValidateKey(string product)
        {
            ErrorMsg = "Activation required for " + product + ".";
            return -6;
        }
    }
}

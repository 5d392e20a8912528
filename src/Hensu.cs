/*
 * Plain data holder pairing a Code string with its Data string.
 */
namespace Classes
{

    public class Hensu
    {
        public string Code { get; set; }
        public string Data { get; set; }
    }
}

/*
 * Plain data holder pairing a calendar Date with its Content text.
 */
using System;

namespace Classes {
    public class Holiday
    {
        public DateTime Date { get; set; }
        public string Content { get; set; }
    }

}

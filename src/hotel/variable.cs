/*
 * Holds one public static integer, starting at zero and shared program-wide.
 */
using System.Windows.Forms;
using System.Data.SqlClient;
namespace hotel
{
    class variable
    {
        public static int i = 0;
    }
}

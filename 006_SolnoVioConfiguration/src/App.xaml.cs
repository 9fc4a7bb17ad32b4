using System.Configuration;
using System.Windows;

namespace SolnoVio.Configuration
{
    public partial class App : Application
    {
    }
}

/*
 * Empty constructor for the application partial class, adding no behavior.
 */
namespace RegressionManager.My
{
    internal partial class MyApplication
    {
        
        public MyApplication()
        {
        }
    }
}

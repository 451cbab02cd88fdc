namespace Dalrenix.My {
    /// <summary>
    /// MyProject: hands out My.Computer to the library's code
    /// </summary>
    [Microsoft.VisualBasic.HideModuleNameAttribute()]
    internal static class MyProject {
        private static readonly MyComputer m_Computer = new MyComputer();

        internal static MyComputer Computer {
            get { return m_Computer; }
        }
    }
}

using System;
using System.Windows.Forms;
using Microsoft.VisualBasic.ApplicationServices;

namespace metaIPod.My
{
    /// <summary>
    /// What the VB compiler generates as My for a Windows Forms program: the computer, the
    /// application and one default instance per form, made anew once it has been disposed.
    /// </summary>
    [Microsoft.VisualBasic.HideModuleName()]
    internal static class MyProject
    {
        private static readonly Microsoft.VisualBasic.Devices.Computer m_Computer = new Microsoft.VisualBasic.Devices.Computer();
        private static readonly MyApplication m_Application = new MyApplication();
        private static readonly MyForms m_Forms = new MyForms();

        internal static Microsoft.VisualBasic.Devices.Computer Computer { get { return m_Computer; } }
        internal static MyApplication Application { get { return m_Application; } }
        internal static MyForms Forms { get { return m_Forms; } }

        internal sealed class MyForms
        {
            private AboutBox1 m_AboutBox1;
            private DLG_Preferences m_DLG_Preferences;
            private DLG_ViewTrackDetails m_DLG_ViewTrackDetails;
            private DLG_ViewImage m_DLG_ViewImage;
            private MainWindow m_MainWindow;
            private SplashScreen1 m_SplashScreen1;

            public AboutBox1 AboutBox1 { get { return Create__Instance__(ref m_AboutBox1); } }
            public DLG_Preferences DLG_Preferences { get { return Create__Instance__(ref m_DLG_Preferences); } }
            public DLG_ViewTrackDetails DLG_ViewTrackDetails { get { return Create__Instance__(ref m_DLG_ViewTrackDetails); } }
            public DLG_ViewImage DLG_ViewImage { get { return Create__Instance__(ref m_DLG_ViewImage); } }
            public MainWindow MainWindow { get { return Create__Instance__(ref m_MainWindow); } }
            public SplashScreen1 SplashScreen1 { get { return Create__Instance__(ref m_SplashScreen1); } }

            private static T Create__Instance__<T>(ref T instance) where T : Form, new()
            {
                if (instance == null || instance.IsDisposed)
                {
                    instance = new T();
                }
                return instance;
            }
        }
    }

    internal class MyApplication : WindowsFormsApplicationBase
    {
        public MyApplication() : base(AuthenticationMode.Windows)
        {
            IsSingleInstance = false;
            EnableVisualStyles = true;
            SaveMySettingsOnExit = true;
            ShutdownStyle = ShutdownMode.AfterMainFormCloses;
        }

        [STAThread]
        internal static void Main(string[] args)
        {
            System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(false);
            MyProject.Application.Run(args);
        }

        protected override void OnCreateMainForm()
        {
            MainForm = MyProject.Forms.MainWindow;
        }

        protected override void OnCreateSplashScreen()
        {
            SplashScreen = MyProject.Forms.SplashScreen1;
        }
    }
}

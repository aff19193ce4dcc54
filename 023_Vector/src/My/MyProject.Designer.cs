namespace Vector.My;

[global::Microsoft.VisualBasic.HideModuleNameAttribute()]
[global::Microsoft.VisualBasic.CompilerServices.StandardModuleAttribute()]
[global::System.CodeDom.Compiler.GeneratedCodeAttribute("MyTemplate", "8.0.0.0")]
sealed class MyProject
{
    [global::System.Diagnostics.DebuggerHiddenAttribute()]
    [global::System.ComponentModel.Design.HelpKeywordAttribute("My.Computer")]
    static internal global::Vector.My.MyComputer Computer
    {
        [global::System.Diagnostics.DebuggerHiddenAttribute()]
        get
        {
            return m_ComputerObjectProvider.GetInstance;
        }
    }
    private static readonly ThreadSafeObjectProvider<global::Vector.My.MyComputer> m_ComputerObjectProvider = new ThreadSafeObjectProvider<global::Vector.My.MyComputer>();
    
    [global::System.Diagnostics.DebuggerHiddenAttribute()]
    [global::System.ComponentModel.Design.HelpKeywordAttribute("My.Application")]
    static internal global::Vector.My.MyApplication Application
    {
        [global::System.Diagnostics.DebuggerHiddenAttribute()]
        get
        {
            return m_AppObjectProvider.GetInstance;
        }
    }
    private static readonly ThreadSafeObjectProvider<global::Vector.My.MyApplication> m_AppObjectProvider = new ThreadSafeObjectProvider<global::Vector.My.MyApplication>();
    
    [global::System.Diagnostics.DebuggerHiddenAttribute()]
    [global::System.ComponentModel.Design.HelpKeywordAttribute("My.User")]
    static internal global::Microsoft.VisualBasic.ApplicationServices.User User
    {
        [global::System.Diagnostics.DebuggerHiddenAttribute()]
        get
        {
            return m_UserObjectProvider.GetInstance;
        }
    }
    private static readonly ThreadSafeObjectProvider<global::Microsoft.VisualBasic.ApplicationServices.User> m_UserObjectProvider = new ThreadSafeObjectProvider<global::Microsoft.VisualBasic.ApplicationServices.User>();
    
    [global::System.Diagnostics.DebuggerHiddenAttribute()]
    [global::System.ComponentModel.Design.HelpKeywordAttribute("My.Forms")]
    static internal global::Vector.My.MyProject.MyForms Forms
    {
        [global::System.Diagnostics.DebuggerHiddenAttribute()]
        get
        {
            return m_MyFormsObjectProvider.GetInstance;
        }
    }
    private static ThreadSafeObjectProvider<global::Vector.My.MyProject.MyForms> m_MyFormsObjectProvider = new ThreadSafeObjectProvider<global::Vector.My.MyProject.MyForms>();
    
    [global::System.Diagnostics.DebuggerHiddenAttribute()]
    [global::System.ComponentModel.Design.HelpKeywordAttribute("My.WebServices")]
    static internal global::Vector.My.MyProject.MyWebServices WebServices
    {
        [global::System.Diagnostics.DebuggerHiddenAttribute()]
        get
        {
            return m_MyWebServicesObjectProvider.GetInstance;
        }
    }
    private static readonly ThreadSafeObjectProvider<global::Vector.My.MyProject.MyWebServices> m_MyWebServicesObjectProvider = new ThreadSafeObjectProvider<global::Vector.My.MyProject.MyWebServices>();
    
    [global::Microsoft.VisualBasic.MyGroupCollection("System.Windows.Forms.Form", "Create__Instance__", "Dispose__Instance__", 
    "My.MyProject.Forms")]
    [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
    sealed internal class MyForms
    {
        public global::Vector.Form1 m_Form1;
        
        [global::System.ThreadStaticAttribute()]
        private static global::System.Collections.Hashtable m_FormBeingCreated;
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public global::Vector.Form1 Form1
        {
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            get
            {
                m_Form1 = Create__Instance__(m_Form1);
                return m_Form1;
            }
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            set
            {
                if (value == m_Form1)
                {
                    return;
                }
                if ((value != null))
                {
                    throw new global::System.ArgumentException("Property can only be set to Nothing");
                }
                Dispose__Instance__(ref m_Form1);
            }
        }
        
        [global::System.Diagnostics.DebuggerHiddenAttribute()]
        private static bool SetProjectError(global::System.Exception exception)
        {
            global::Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(exception);
            return true;
        }
        
        [global::System.Diagnostics.DebuggerHiddenAttribute()]
        private static T Create__Instance__<T>(T Instance)
            where T : global::System.Windows.Forms.Form, new()
        {
            if (((Instance == null) 
                        || Instance.IsDisposed))
            {
                if ((m_FormBeingCreated != null))
                {
                    if (m_FormBeingCreated.ContainsKey(typeof(T)))
                    {
                        throw new global::System.InvalidOperationException(global::Microsoft.VisualBasic.CompilerServices.Utils.GetResourceString("WinForms_RecursiveFormCreate"));
                    }
                }
                else
                {
                    m_FormBeingCreated = new global::System.Collections.Hashtable();
                }
                m_FormBeingCreated.Add(typeof(T), null);
                try
                {
                    return new T();
                }
                catch (global::System.Reflection.TargetInvocationException ex) 
                    when (SetProjectError(ex) && ex.InnerException != null)
                {
                    string resourceString = global::Microsoft.VisualBasic.CompilerServices.Utils.GetResourceString("WinForms_SeeInnerException", ex.InnerException.Message);
                    throw new global::System.InvalidOperationException(resourceString, ex.InnerException);
                }
                finally
                {
                    m_FormBeingCreated.Remove(typeof(T));
                }
            }
            return Instance;
        }
        
        [global::System.Diagnostics.DebuggerHiddenAttribute()]
        private void Dispose__Instance__<T>(ref T instance)
            where T : global::System.Windows.Forms.Form
        {
            instance.Dispose();
            instance = null;
        }
        
        [global::System.Diagnostics.DebuggerHiddenAttribute()]
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
        public MyForms()
            : base()
        {
        }
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
        public override bool Equals(object o)
        {
            return base.Equals(o);
        }
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
        public override int GetHashCode()
        {
            return base.GetHashCode();
        }
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
        internal new global::System.Type GetType()
        {
            return typeof(global::Vector.My.MyProject.MyForms);
        }
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
        public override string ToString()
        {
            return base.ToString();
        }
    }
    
    [global::Microsoft.VisualBasic.MyGroupCollection("System.Web.Services.Protocols.SoapHttpClientProtocol", "Create__Instance__", "Dispose__Instance__", 
    "")]
    [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
    sealed internal class MyWebServices
    {
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
        [global::System.Diagnostics.DebuggerHiddenAttribute()]
        public override bool Equals(object o)
        {
            return base.Equals(o);
        }
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
        [global::System.Diagnostics.DebuggerHiddenAttribute()]
        public override int GetHashCode()
        {
            return base.GetHashCode();
        }
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
        [global::System.Diagnostics.DebuggerHiddenAttribute()]
        internal new global::System.Type GetType()
        {
            return typeof(global::Vector.My.MyProject.MyWebServices);
        }
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
        [global::System.Diagnostics.DebuggerHiddenAttribute()]
        public override string ToString()
        {
            return base.ToString();
        }
        [global::System.Diagnostics.DebuggerHiddenAttribute()]
        private static T Create__Instance__<T>(T instance)
            where T : new()
        {
            if ((instance == null))
            {
                return new T();
            }
            else
            {
                return instance;
            }
        }
        
        [global::System.Diagnostics.DebuggerHiddenAttribute()]
        private void Dispose__Instance__<T>(ref T instance)
        {
            instance = default(T);
        }
        
        [global::System.Diagnostics.DebuggerHiddenAttribute()]
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
        public MyWebServices()
            : base()
        {
        }
    }
    
    [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
    [global::System.Runtime.InteropServices.ComVisibleAttribute(false)]
    sealed internal class ThreadSafeObjectProvider<T>
        where T : new()
    {
        [global::System.ThreadStaticAttribute()]
        private static T m_ThreadStaticValue;
        
        internal T GetInstance
        {
            [global::System.Diagnostics.DebuggerHiddenAttribute()]
            get
            {
                if ((m_ThreadStaticValue == null))
                {
                    m_ThreadStaticValue = new T();
                }
                return m_ThreadStaticValue;
            }
        }
    }
}

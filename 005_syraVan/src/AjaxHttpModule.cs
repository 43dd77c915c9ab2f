/*
 * An HTTP module that runs web methods named in the URL and writes their results into the
 * response. On each request whose URL contains "syraVan", it splits the URL on '?' into a type
 * fragment, a method name and optional '|'-separated arguments. It searches loaded non-GAC
 * assemblies for a matching BasePage subclass and invokes the named WebMethod-marked method.
 * Errors are written back as text, and the response is ended so the page itself never renders.
 */
using System;
using System.Web;
using System.Reflection;

namespace syraVan
{
    public class getAssemblyInformation
    {
        /// <summary>
        /// Stores the assembly's full name in the session under a fixed key, so a session must
        /// already exist on the context.
        /// </summary>
        public void setAssemblyInformation(HttpApplication context, Assembly a)
        {
            context.Session["set_assmbly_information"] = a.FullName;
        }
    }
	public class AjaxHttpModule : IHttpModule
	{
        /// <summary>
        /// errorMessage, Errorcheck and returnValue are instance fields, so values from one request
        /// stay on this module instance for later requests.
        /// </summary>
        private string errorMessage = "";
        private string Errorcheck = "0";
        #region IHttpModule Members

        public String ModuleName
        {
            get { return "AjaxHttpModule"; }
        }

        public void Dispose()
        { }

        private object returnValue;

        public void Init(HttpApplication context)
        {
            context.BeginRequest += new EventHandler(context_BeginRequest);
        }

        void context_BeginRequest(object sender, EventArgs e)
        {
            // The match is case-sensitive and can fall anywhere in the URL, including the query
            // part.
            if (((HttpApplication)sender).Request.Url.ToString().IndexOf("syraVan") != -1)
            {
                try
                {
                    string allParameters = ((HttpApplication)sender).Request.Url.ToString();
                    // For example, "x.aspx?Orders?GetTotal?5|abc" gives { "x.aspx", "Orders",
                    // "GetTotal", "5|abc" }.
                    String[] querystringValues = allParameters.Split(new char[] { '?' });

                    // At least two '?' are needed, so that both a type fragment and a method name
                    // are present.
                    if (querystringValues.Length > 2)
                    {
                        /* Code for Locating the Method to be hit */
                        Assembly[] assemblies = AppDomain.CurrentDomain.GetAssemblies();
                        foreach (Assembly assemblyinfo in assemblies)
                        {
                            // GAC assemblies are skipped, which limits the search to the
                            // application's own assemblies.
                            if (assemblyinfo.GlobalAssemblyCache)
                                continue;
                            try
                            {
                                Type[] types = assemblyinfo.GetTypes();
                                for (int i = 0; i < types.Length; i++)
                                {

                                    Type type = types[i];
                                    // The type matches when its lowercased full name contains the
                                    // lowercased fragment, so a short fragment can match several
                                    // types, and each match is searched.
                                    if (type.FullName.ToLower().Contains(querystringValues[1].ToLower()) && type.IsSubclassOf(typeof(BasePage)))
                                    {
                                        MethodInfo[] mi = type.GetMethods();
                                        for (int j = 0; j < mi.Length; j++)
                                        {
                                            // The method name must match exactly, including case,
                                            // and WebMethodAttribute must be declared on the
                                            // method itself.
                                            if (mi[j].Name == querystringValues[2] && mi[j].IsDefined(typeof(System.Web.Services.WebMethodAttribute), false))
                                            {                                                
                                                String[] parameterArray=new string[0];
                                                // A missing or blank fourth segment leaves the
                                                // argument list empty.
                                                if(querystringValues.Length > 3 && querystringValues[3].Trim().Length!=0)
                                                    parameterArray = querystringValues[3].Trim().Split(new char[] { '|' });
        
                                                object[] Parameters = new object[0] ;
                                                if (parameterArray.Length == 0)
                                                {
                                                    
                                                    // Passing a null target means only static methods
                                                    // can be invoked.
                                                    returnValue = mi[j].Invoke(null, null);
                                                }
                                                else
                                                {
                                                    Parameters = new object[parameterArray.Length];
                                                    int k = 0;
                                                    Errorcheck = mi[j].Name;
                                                    foreach (string p in parameterArray)
                                                    {

                                                        // Every argument is passed as a string, so target
                                                        // parameters must be strings. A count that differs
                                                        // raises a count mismatch.
                                                        Parameters[k] = p;
                                                        k++;
                                                    }
                                                    try
                                                    {
                                                        returnValue = mi[j].Invoke(null, Parameters);
                                                    }
                                                    catch(Exception ex)
                                                    {
                                                        // Unwrapping the TargetInvocationException lets the
                                                        // outer handler report the method's own exception.
                                                        throw ex.InnerException ?? ex;
                                                    }
                                                }
                                                ((HttpApplication)sender).Response.Write(Convert.ToString(returnValue));
                                            }
                                        }
                                    }
                                }
                            }
                            catch (ReflectionTypeLoadException)
                            {
                            }
                            catch(Exception)
                            {                                
                                throw;
                            }
                            
                        }
                    }
                }
                catch (Exception ex)
                {
                    // For a method called with arguments, Errorcheck carries its name into the
                    // message.
                    errorMessage = ex.Message+"--"+ex.StackTrace;
                    if(errorMessage=="Parameter count mismatch.")
                        ((HttpApplication)sender).Context.Response.Write("You have passed Invalid Parameters. Please check the Parameters");
                    else
                        ((HttpApplication)sender).Context.Response.Write(errorMessage +"ErrorCheck: "+Errorcheck);
                    ((HttpApplication)sender).Context.Response.End();
                    
                }
                // Ending the response stops the page pipeline from appending page output after the
                // method result.
                if (((HttpApplication)sender).Request.Url.ToString().Split(new char[] { '?' }).Length > 2)
                    ((HttpApplication)sender).Context.Response.End();
            }
        }

		#endregion
	}

    /// <summary>
    /// An empty base class. Only types derived from it can have methods invoked through the module.
    /// </summary>
    public class BasePage : System.Web.UI.Page
    {
        
    }
}

/*
 * Holds fixed user-facing message strings for validation, connection, rights and login errors as
 * public instance fields, so a caller creates an instance and reads the field it needs; nothing in
 * the class formats or checks anything.
 */
namespace VelleVo.Classes
{
   internal class clsException
    {
        /// <summary>
        /// The leading space lets this be appended straight after the offending value, for example
        /// "Admin" plus this field gives "Admin already Exists!".
        /// </summary>
        public string DuplicateValue = " already Exists!";
        public string ConnectionError = "Connection Failed!";
        public string Save="Fill all the details";
        public string NoRights = "You dont have rights!";

        //string - frmUserMaster

       public string frmUserMaster_ConfirmPassword = "Confirm Password does not match!";
       /// <summary>
       /// The text only states the password rule; this class does not enforce it.
       /// </summary>
       public string frmUserMaster_Password = "Password should contain atleast 8 characters with uppercase,lowercase & special character!";
       public string frmUserMaster_EmailId = "Enter valid Email-Id!";
       public string frmUserMaster_LoginId = "Enter User Name!";
       public string frmUserMaster_DomainRights="Please select Domain!";
       public string frmUserMaster_MenuRights = "Please select Menu!";

        //string - frmDataServer
        public string frmDataServer_ServerName = "Enter valid Server Name!";

        //string - frmDomainManager
        public string frmDomainManager_DomainName = "Enter valid Domain Name!";

        //string - frmParameterManager
        public string frmParameterManager_Parametername = "Enter Parameter Name!";
        public string frmParameterManager_ParameterCaption = "Enter Parameter Caption!";

        //string - frmLogin
        public string frmLogin_UserLogin = "Invalid UserName or Password!";

        //string - frmMetadata
        public string frmMetadata_ConfigDetails = "Provide Configuration Details";

    }

}

using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net.Sockets;
using System.Text;

namespace LanreMex.X3.configurator
{
    class AdxCnxCtx
    {
        // We are looking for X3 confguration file.
        public string confFile = "AdxCnx.cfg";
        public bool isExist = false;
        public string folderX3;
        // list of x3 configuration contexts
        public List<Context> contexts;

        public Encoding encoding = Encoding.Unicode;

        // Locate the configuration file and fill datastructures
        public AdxCnxCtx()
        {
            // Liste des codages disponibles
            System.Text.Encoding.GetEncodings();

            string appDataFolder = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData);
            string pathString = @"\Sage\Safe X3 Client\V1\";
            this.isExist = false;


            // combine the base folder with your additional stuff 
            this.folderX3 = appDataFolder + pathString;
            if (System.IO.File.Exists(this.folderX3 + this.confFile))
            {
                this.isExist = true;
                this.contexts = ReaderFile();
                // if no valid context we isExist is setted to false
                if (this.contexts.Count() == 0)
                {
                    this.isExist = false;
                    this.contexts = null;
                }
            }
        }

        // Do not allow twin with the same name
        public bool CheckNameExisting(Context contextToAdd, bool create)
        {
            if (this.contexts == null) return false;

            List<Context> FindContext = this.contexts.FindAll(x => x.Name == contextToAdd.Name);
            return CheckList(FindContext, create, contextToAdd);
        }

        // Do not allow twin with the same parameters
        public bool CheckList(List<Context> FindContext, bool create, Context contextToAdd)
        {
            if (FindContext == null) return false;
            if (FindContext.Count == 0) return false;
            // Add mode is refused
            if (FindContext.Count == 1 && create == false && FindContext[0].LineNumber == contextToAdd.LineNumber) return false;
            return true;
        }

        // Do not allow twin with the same parameters
        public bool CheckIfExist(Context contextToAdd, bool create)
        {
            List<Context> FindContext = this.FindContext(contextToAdd.server, contextToAdd.port, contextToAdd.alias);
            return CheckList(FindContext, create, contextToAdd);
        }

        // Search a context
        public List<Context> FindContext(string server, int port, string alias)
        {
            if (this.contexts == null) return null;

            List<Context> FindContext;
            FindContext = this.contexts.FindAll(context => (context.server == server && context.port == port && context.alias == alias));
            return FindContext;

        }

        // Read Configuration FILE
        public List<Context> ReaderFile()
        {
            this.contexts = new List<Context>();
            var fileContent = System.IO.File.ReadAllLines(this.folderX3 + this.confFile, Encoding.Unicode);
            int LineNumber = 0;
            foreach (var line in fileContent)
            {
                Context _context = Context.LoadContextFromString(line, LineNumber);
                // on a pu parser la ligne
                if (_context != null)
                {
                    this.contexts.Add(_context);
                }
                LineNumber++;
            }
            return this.contexts.OrderBy(p => p.Name).ToList();
        }

        // Search Configuration by name
        public Context GetConfiguration(string _name)
        {
            return this.contexts.Single(s => s.Name == _name);
        }

        // Read AdxCnx Configuration files
        public List<string> ReadAllText(string FileName)
        {
            var fileContent = new List<string>();
            if (this.isExist)
            {
                //Read the X3 AdxCnx.Cfg
                fileContent = new List<string>(System.IO.File.ReadAllLines(FileName, Encoding.Unicode));
            }
            return fileContent;
        }

        // Write AdxCnx Configuration files
        public void WriteAllText(string FileName, List<string> Lines)
        {
            using (Stream stream = new FileStream(FileName, FileMode.Create))
            {
                stream.Seek(0, SeekOrigin.Begin);
                byte[] bytes;
                foreach (string line in Lines)
                    if (line != "")
                    {
                        bytes = encoding.GetBytes(line + "\n");
                        stream.Write(bytes, 0, bytes.Length);
                    }
            }
        }

        // Update a line from Conf File
        public bool UpdateNewConf(Context contextToUpdate)
        {
            // ignore this case
            try
            {
                var fileContent = this.ReadAllText(this.folderX3 + this.confFile);
                fileContent[contextToUpdate.LineNumber] = contextToUpdate.CreateConfLine();
                this.WriteAllText(this.folderX3 + this.confFile, fileContent);
            }
            catch
            {
                return false;
            }
            return true;
        }

        // Add a line to Conf File
        public bool AddNewConf(Context contextToAdd)
        {
            // ignore this case
            try
            {
                var fileContent = this.ReadAllText(this.folderX3 + this.confFile);
                fileContent.Add(contextToAdd.CreateConfLine());
                this.WriteAllText(this.folderX3 + this.confFile, fileContent);
            }
            catch
            {
                return false;
            }
            return true;
        }

        // Delete a line
        public bool DeleteLine(int NumLine)
        {
            // ignore this case
            try
            {
                var fileContent = this.ReadAllText(this.folderX3 + this.confFile);
                fileContent.RemoveAt(NumLine);
                this.WriteAllText(this.folderX3 + this.confFile, fileContent);
            }
            catch
            {
                return false;
            }
            return true;
        }

        //AdxCnxCtx.ini
        public string GetLastX3Connection()
        {
            // If no valid controller we get nothing
            string fileName = "AdxCnxCtx.ini";
            try
            {
                var fileContent = System.IO.File.ReadLines(this.folderX3 + fileName).ToList();
                string folder = fileContent.Find(x => x.StartsWith("Folder")).Split('=')[1];
                string appHost = fileContent.Find(x => x.StartsWith("AppHost")).Split('=')[1];
                return folder + " " + appHost;
            }
            catch
            {
                return "";
            }
        }

    }
}

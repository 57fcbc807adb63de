using Renci.SshNet;
using System;
using System.IO;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// Carga de balances de Mercado Libre (BalancesMK) en el servidor de procesos: sube los archivos
    /// por SFTP a su carpeta y corre ahí los comandos de limpieza y de procesamiento. Servidor,
    /// puerto, usuario, contraseña, carpeta y comandos salen de m_configuration: SSH_BALANCES_HOST,
    /// SSH_BALANCES_PORT, SSH_BALANCES_USER, SSH_BALANCES_PASSWORD, SSH_BALANCES_RUTA,
    /// SSH_BALANCES_CMD_LIMPIAR y SSH_BALANCES_CMD_PROCESAR.
    /// </summary>
    public class clsConexionSSH
    {
        private ConnectionInfo Conexion()
        {
            string puerto = clsConfiguracion.Valor("SSH_BALANCES_PORT");
            return new PasswordConnectionInfo(clsConfiguracion.Valor("SSH_BALANCES_HOST"), puerto == "" ? 22 : int.Parse(puerto),
                clsConfiguracion.Valor("SSH_BALANCES_USER"), clsConfiguracion.Valor("SSH_BALANCES_PASSWORD"));
        }

        /// <summary>
        /// Sube el archivo local a la carpeta del servidor con el nombre que espera el
        /// procesamiento (Movimientos.xlsx, Cobros.xls, ...). False si no se pudo.
        /// </summary>
        public bool CopiarArchivoSSHNew(string archivoLocal, string nombreRemoto)
        {
            try
            {
                using (SftpClient sftp = new SftpClient(Conexion()))
                using (FileStream fs = File.OpenRead(archivoLocal))
                {
                    sftp.Connect();
                    string ruta = clsConfiguracion.Valor("SSH_BALANCES_RUTA");
                    if (ruta != "")
                    {
                        if (!sftp.Exists(ruta))
                            sftp.CreateDirectory(ruta);
                        sftp.ChangeDirectory(ruta);
                    }
                    sftp.UploadFile(fs, nombreRemoto, true);
                    sftp.Disconnect();
                    return true;
                }
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>Corre la limpieza en el servidor; True si terminó sin error (código 0).</summary>
        public bool EjecutarLimpiar()
        {
            return Ejecuta(clsConfiguracion.Valor("SSH_BALANCES_CMD_LIMPIAR"));
        }

        /// <summary>Corre el procesamiento de los archivos subidos; True si terminó sin error (código 0).</summary>
        public bool EjecutarProcesamineto()
        {
            return Ejecuta(clsConfiguracion.Valor("SSH_BALANCES_CMD_PROCESAR"));
        }

        /// <summary>El comando corre en la carpeta de los archivos. Sin conexión lanza la excepción.</summary>
        private bool Ejecuta(string comando)
        {
            using (SshClient ssh = new SshClient(Conexion()))
            {
                ssh.Connect();
                string ruta = clsConfiguracion.Valor("SSH_BALANCES_RUTA");
                SshCommand cmd = ssh.RunCommand(ruta == "" ? comando : "cd '" + ruta.Replace("'", "'\\''") + "' && " + comando);
                ssh.Disconnect();
                return cmd.ExitStatus == 0;
            }
        }
    }
}

/* Stand-in for the Windows shell (shell32), a host program: "open" hands the file to xdg-open,
   and the folder picker answers with the folder named by SHELL_PICK_FOLDER, else the current
   folder. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <unistd.h>

int ShellExecute(int hwnd, const char *op, const char *file, const char *params, const char *dir, int show)
{
	char *path, *c;
	pid_t pid;
	if (!op || strcmp(op, "open") != 0 || !file) return 31;	/* no program for this verb */
	path = strdup(file);
	for (c = path; *c; c++) if (*c == '\\') *c = '/';
	pid = fork();
	if (pid == 0) {
		execlp("xdg-open", "xdg-open", path, (char *)NULL);
		_exit(127);
	}
	free(path);
	return pid > 0 ? 42 : 2;	/* above 32 means the file was handed on */
}

/* The folder's id is 1; there is only the one answer. */
int SHBrowseForFolder(void *info) { return 1; }

int SHGetPathFromIDList(int pidl, char *path)
{
	const char *folder = getenv("SHELL_PICK_FOLDER");
	char cwd[260];
	if (!path) return 0;
	path[0] = 0;
	if (pidl != 1) return 0;
	if (!folder || !*folder) folder = getcwd(cwd, sizeof cwd);
	snprintf(path, 260, "%s", folder ? folder : "");
	return path[0] != 0;
}

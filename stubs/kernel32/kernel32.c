/* Stand-in for kernel32's GetPrivateProfileStringA and WritePrivateProfileStringA (INI files),
   which the programs declare with Declare ... Lib "kernel32" (001 Module1, 004 mainModule,
   015 AgentDataConvert). Mono loads libkernel32.so from the program's folder for them.
   Only the calls the programs make: a value by section and key (names without regard to case);
   writing a key's value (the file and the section are made when missing).
   Paths come as the programs build them, with "\" between folders. */
#include <ctype.h>
#include <dirent.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

#define LINE_MAX_LEN 4096

/* "\" to "/"; if the file is not there, look for its name in its folder without regard to case. */
static void unix_path(const char *path, char *out, size_t size)
{
    size_t i;
    char *slash;
    DIR *dir;
    struct dirent *entry;
    FILE *test;

    snprintf(out, size, "%s", path ? path : "");
    for (i = 0; out[i]; i++)
        if (out[i] == '\\')
            out[i] = '/';
    test = fopen(out, "r");
    if (test) {
        fclose(test);
        return;
    }
    slash = strrchr(out, '/');
    if (slash) {
        *slash = '\0';
        dir = opendir(slash == out ? "/" : out);
        *slash = '/';
    } else {
        dir = opendir(".");
    }
    if (!dir)
        return;
    while ((entry = readdir(dir)) != NULL) {
        if (strcasecmp(entry->d_name, slash ? slash + 1 : out) == 0) {
            if (slash)
                snprintf(slash + 1, size - (size_t)(slash + 1 - out), "%s", entry->d_name);
            else
                snprintf(out, size, "%s", entry->d_name);
            break;
        }
    }
    closedir(dir);
}

static char *trim(char *s)
{
    char *end;
    while (*s && isspace((unsigned char)*s))
        s++;
    end = s + strlen(s);
    while (end > s && isspace((unsigned char)end[-1]))
        *--end = '\0';
    return s;
}

/* A "[name]" line: puts the name in *name and returns 1. */
static int section_line(char *line, char **name)
{
    char *s = trim(line);
    char *close;
    if (*s != '[')
        return 0;
    close = strchr(s, ']');
    if (!close)
        return 0;
    *close = '\0';
    *name = trim(s + 1);
    return 1;
}

/* A "key=value" line: puts both in *key and *value and returns 1. */
static int key_line(char *line, char **key, char **value)
{
    char *eq = strchr(line, '=');
    if (!eq)
        return 0;
    *eq = '\0';
    *key = trim(line);
    *value = trim(eq + 1);
    return 1;
}

unsigned int GetPrivateProfileString(const char *section, const char *key, const char *def,
                                     char *retVal, unsigned int size, const char *filePath)
{
    char path[LINE_MAX_LEN];
    char line[LINE_MAX_LEN];
    const char *found = def ? def : "";
    char value[LINE_MAX_LEN];
    int in_section = 0;
    size_t len;
    FILE *f;

    if (!retVal || size == 0)
        return 0;
    unix_path(filePath, path, sizeof path);
    f = fopen(path, "r");
    if (f && section && key) {
        while (fgets(line, sizeof line, f)) {
            char *name, *k, *v;
            if (section_line(line, &name)) {
                in_section = strcasecmp(name, section) == 0;
            } else if (in_section && key_line(line, &k, &v) && strcasecmp(k, key) == 0) {
                len = strlen(v);
                /* a value in matching quotes is given without them */
                if (len >= 2 && (v[0] == '"' || v[0] == '\'') && v[len - 1] == v[0]) {
                    v[len - 1] = '\0';
                    v++;
                }
                snprintf(value, sizeof value, "%s", v);
                found = value;
                break;
            }
        }
    }
    if (f)
        fclose(f);
    len = strlen(found);
    if (len > size - 1)
        len = size - 1;
    memcpy(retVal, found, len);
    retVal[len] = '\0';
    return (unsigned int)len;
}

long WritePrivateProfileString(const char *section, const char *key, const char *val,
                               const char *filePath)
{
    char path[LINE_MAX_LEN];
    char line[LINE_MAX_LEN];
    char copy[LINE_MAX_LEN];
    char *text = NULL;
    size_t text_len = 0;
    int in_section = 0, seen_section = 0, written = 0;
    FILE *in, *out;

    if (!section || !key || !val)
        return 0;
    unix_path(filePath, path, sizeof path);

    out = open_memstream(&text, &text_len);
    if (!out)
        return 0;
    in = fopen(path, "r");
    if (in) {
        while (fgets(line, sizeof line, in)) {
            char *name, *k, *v;
            snprintf(copy, sizeof copy, "%s", line);
            if (section_line(copy, &name)) {
                /* leaving the section without the key: add it at its end */
                if (in_section && !written) {
                    fprintf(out, "%s=%s\n", key, val);
                    written = 1;
                }
                in_section = strcasecmp(name, section) == 0;
                if (in_section)
                    seen_section = 1;
            } else if (in_section && !written && key_line(copy, &k, &v) && strcasecmp(k, key) == 0) {
                fprintf(out, "%s=%s\n", key, val);
                written = 1;
                continue;
            }
            fputs(line, out);
            if (line[strlen(line) - 1] != '\n')
                fputc('\n', out);
        }
        fclose(in);
    }
    if (!written) {
        if (!seen_section)
            fprintf(out, "[%s]\n", section);
        fprintf(out, "%s=%s\n", key, val);
    }
    fclose(out);

    out = fopen(path, "w");
    if (!out) {
        free(text);
        return 0;
    }
    fwrite(text, 1, text_len, out);
    fclose(out);
    free(text);
    return 1;
}

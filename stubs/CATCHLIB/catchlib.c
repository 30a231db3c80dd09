/* Stands in for CATCHLIB.DLL, the capture library that reads a drawing's title block and BOM, in the
   two functions the code calls (Common.Declare PDMDeclare: CatchProc, GetCatchErrorInfo; UilCommFunc.CatchProcess).
   Mono finds it as libCATCHLIB.DLL.so beside the program. It reads text (ASCII) DXF drawings; a .dwg,
   .exb or .kmg is read when it holds such text, other drawings give an error. In the drawing the first
   block reference (INSERT) that carries attributes is the title block, each later one a BOM row; an
   attribute's tag is the item's name (the names of the class's title-block/BOM dictionary), its value
   the item's value. The result goes where CatchProcess's callers read it (UilCommFunc.TitleGet, BomGet),
   the program's c:\title123.tle and c:\bom123.bom. Off Windows these are names in the working
   directory, which Mono reads two ways (File.Exists takes the name as it stands, the file functions
   read "\" as "/"), so each is the file c:/name with the name c:\name linking to it:
     title: the drawing, "headb", the number of items, then each item's name and value, a line each;
     BOM:   the number of columns, the column names, the drawing, the number of rows, then each row as
            "---->n" and its values in column order ("0" alone when there is no BOM).
   Returns 1 when done, else an error code that GetCatchErrorInfo turns into text. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <unistd.h>
#include <sys/stat.h>

struct attr { int ins; char tag[256]; char val[1024]; };

/* writes text to c:/file and links the name the program gives (c:\file) to it; removes both without text
   (Mono's File.Exists sees the link even when the file has gone) */
static int save(const char *text, size_t len, const char *file)
{
    char name[64], link[64];
    FILE *f;
    snprintf(name, sizeof name, "c:/%s", file);
    snprintf(link, sizeof link, "c:\\%s", file);
    remove(name);
    remove(link);
    if (!text) return 1;
    mkdir("c:", 0777);
    if (!(f = fopen(name, "w"))) return 0;
    fwrite(text, 1, len, f);
    fclose(f);
    return symlink(name, link) == 0;
}

static void chomp(char *s)
{
    size_t n = strlen(s);
    while (n && (s[n - 1] == '\n' || s[n - 1] == '\r' || s[n - 1] == ' ')) s[--n] = 0;
}

/* reads one group (code line, value line) of a DXF file; 0 at the end */
static int group(FILE *f, int *code, char *val, size_t n)
{
    char line[64];
    if (!fgets(line, sizeof line, f) || !fgets(val, (int)n, f)) return 0;
    *code = atoi(line);
    chomp(val);
    return 1;
}

int CatchProc(const char *initFile, const char *modFile, const char *fileName)
{
    char name[1024], val[1024], *title = NULL, *bom = NULL;
    size_t tlen = 0, blen = 0;
    struct attr *a = NULL;
    int na = 0, cap = 0, code, ins = -1, inInsert = 0, inAttrib = 0, rows, i, j, k;
    int ncol = 0, *col, ok;
    FILE *f, *t, *b;
    (void)initFile; (void)modFile;
    save(NULL, 0, "title123.tle");
    save(NULL, 0, "bom123.bom");

    for (i = 0; fileName[i] && i + 1 < (int)sizeof name; i++) name[i] = fileName[i] == '\\' ? '/' : fileName[i];
    name[i] = 0;
    if (!(f = fopen(name, "r"))) return 0;
    if (!group(f, &code, val, sizeof val) || code != 0 || strcmp(val, "SECTION") != 0) { fclose(f); return -1; }
    while (group(f, &code, val, sizeof val)) {
        if (code == 0) {
            inAttrib = inInsert && strcmp(val, "ATTRIB") == 0;
            if (strcmp(val, "INSERT") == 0) { inInsert = 1; ins++; }
            else if (!inAttrib) inInsert = 0;
            if (inAttrib) {
                if (na == cap) a = realloc(a, (size_t)(cap = cap ? cap * 2 : 64) * sizeof *a);
                memset(&a[na], 0, sizeof *a);
                a[na++].ins = ins;
            }
        } else if (inAttrib && code == 2) snprintf(a[na - 1].tag, sizeof a->tag, "%.255s", val);
        else if (inAttrib && code == 1) snprintf(a[na - 1].val, sizeof a->val, "%s", val);
    }
    fclose(f);
    if (na == 0) return -2;

    t = open_memstream(&title, &tlen);
    b = open_memstream(&bom, &blen);
    /* title block: the attributes of the first reference that has any */
    for (k = 0; k < na && a[k].ins == a[0].ins; k++) ;
    fprintf(t, "%s\nheadb\n%d\n", fileName, k);
    for (i = 0; i < k; i++) fprintf(t, "%s\n%s\n", a[i].tag, a[i].val);
    fclose(t);
    /* BOM: the columns are the rows' tags in the order they first come */
    col = malloc(sizeof(int) * (size_t)(na + 1));
    rows = 0;
    for (i = k; i < na; i++) {
        if (i == k || a[i].ins != a[i - 1].ins) rows++;
        for (j = 0; j < ncol && strcmp(a[col[j]].tag, a[i].tag) != 0; j++) ;
        if (j == ncol) col[ncol++] = i;
    }
    fprintf(b, "%d\n", ncol);
    if (ncol) {
        for (j = 0; j < ncol; j++) fprintf(b, "%s\n", a[col[j]].tag);
        fprintf(b, "%s\n%d\n", fileName, rows);
        for (i = k, rows = 0; i < na; ) {
            int first = i, last;
            for (last = i; last < na && a[last].ins == a[first].ins; last++) ;
            fprintf(b, "---->%d\n", ++rows);
            for (j = 0; j < ncol; j++) {
                const char *v = "";
                for (i = first; i < last; i++) if (strcmp(a[i].tag, a[col[j]].tag) == 0) v = a[i].val;
                fprintf(b, "%s\n", v);
            }
            i = last;
        }
    }
    fclose(b);
    ok = save(title, tlen, "title123.tle") & save(bom, blen, "bom123.bom");
    free(title);
    free(bom);
    free(col);
    free(a);
    return ok ? 1 : -3;
}

/* the text of an error code of CatchProc, into the caller's buffer (512 characters) */
void GetCatchErrorInfo(int errorCode, char *errorInfo)
{
    const char *text;
    switch (errorCode) {
    case 0: text = "图纸文件打不开"; break;
    case -1: text = "不是文本格式(DXF)的图纸，读不出标题栏"; break;
    case -2: text = "图纸中没有带属性的块，找不到标题栏"; break;
    case -3: text = "提取结果文件写不了"; break;
    default: text = "提取失败"; break;
    }
    snprintf(errorInfo, 512, "%s", text);
}
